<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EntSeting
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
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.ENTEGRASYON_DURUMU = New P_POS.MyBaslik()
        Me.ENT_GRID = New System.Windows.Forms.DataGridView()
        Me.ENT_AC = New System.Windows.Forms.Button()
        Me.ENT_YOGUN = New System.Windows.Forms.Button()
        Me.ENT_KAPAT = New System.Windows.Forms.Button()
        Me.URUNLERI_GONDER = New System.Windows.Forms.Button()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.ENT_GRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 5
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.Controls.Add(Me.ENTEGRASYON_DURUMU, 0, 0)
        Me.anapanel.Controls.Add(Me.ENT_GRID, 0, 1)
        Me.anapanel.Controls.Add(Me.ENT_AC, 0, 2)
        Me.anapanel.Controls.Add(Me.ENT_YOGUN, 1, 2)
        Me.anapanel.Controls.Add(Me.ENT_KAPAT, 2, 2)
        Me.anapanel.Controls.Add(Me.URUNLERI_GONDER, 3, 2)
        Me.anapanel.Controls.Add(Me.KAPAT, 4, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(800, 500)
        Me.anapanel.TabIndex = 0
        '
        'ENTEGRASYON_DURUMU
        '
        Me.anapanel.SetColumnSpan(Me.ENTEGRASYON_DURUMU, 5)
        Me.ENTEGRASYON_DURUMU.BackColor = System.Drawing.Color.White
        Me.ENTEGRASYON_DURUMU.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ENTEGRASYON_DURUMU.ForeColor = System.Drawing.Color.Crimson
        Me.ENTEGRASYON_DURUMU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ENTEGRASYON_DURUMU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ENTEGRASYON_DURUMU.Margin = New System.Windows.Forms.Padding(1)
        Me.ENTEGRASYON_DURUMU.Name = "ENTEGRASYON_DURUMU"
        Me.ENTEGRASYON_DURUMU.Text = "ENTEGRASYON DURUMU"
        Me.ENTEGRASYON_DURUMU.TabIndex = 1
        '
        'ENT_GRID
        '
        Me.anapanel.SetColumnSpan(Me.ENT_GRID, 5)
        Me.ENT_GRID.AllowUserToAddRows = False
        Me.ENT_GRID.AllowUserToDeleteRows = False
        Me.ENT_GRID.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ENT_GRID.BackgroundColor = System.Drawing.Color.White
        Me.ENT_GRID.ReadOnly = True
        Me.ENT_GRID.RowHeadersVisible = False
        Me.ENT_GRID.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ENT_GRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ENT_GRID.Margin = New System.Windows.Forms.Padding(1)
        Me.ENT_GRID.Name = "ENT_GRID"
        Me.ENT_GRID.TabIndex = 2
        '
        'ENT_AC
        '
        Me.ENT_AC.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ENT_AC.FlatAppearance.BorderSize = 0
        Me.ENT_AC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ENT_AC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ENT_AC.ForeColor = System.Drawing.Color.White
        Me.ENT_AC.UseVisualStyleBackColor = False
        Me.ENT_AC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ENT_AC.Margin = New System.Windows.Forms.Padding(1)
        Me.ENT_AC.Name = "ENT_AC"
        Me.ENT_AC.Text = "AC"
        Me.ENT_AC.BackColor = System.Drawing.Color.SeaGreen
        Me.ENT_AC.TabIndex = 3
        '
        'ENT_YOGUN
        '
        Me.ENT_YOGUN.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ENT_YOGUN.FlatAppearance.BorderSize = 0
        Me.ENT_YOGUN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ENT_YOGUN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ENT_YOGUN.ForeColor = System.Drawing.Color.White
        Me.ENT_YOGUN.UseVisualStyleBackColor = False
        Me.ENT_YOGUN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ENT_YOGUN.Margin = New System.Windows.Forms.Padding(1)
        Me.ENT_YOGUN.Name = "ENT_YOGUN"
        Me.ENT_YOGUN.Text = "YOGUN"
        Me.ENT_YOGUN.BackColor = System.Drawing.Color.DarkOrange
        Me.ENT_YOGUN.TabIndex = 4
        '
        'ENT_KAPAT
        '
        Me.ENT_KAPAT.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ENT_KAPAT.FlatAppearance.BorderSize = 0
        Me.ENT_KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ENT_KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ENT_KAPAT.ForeColor = System.Drawing.Color.White
        Me.ENT_KAPAT.UseVisualStyleBackColor = False
        Me.ENT_KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ENT_KAPAT.Margin = New System.Windows.Forms.Padding(1)
        Me.ENT_KAPAT.Name = "ENT_KAPAT"
        Me.ENT_KAPAT.Text = "KAPAT"
        Me.ENT_KAPAT.BackColor = System.Drawing.Color.RosyBrown
        Me.ENT_KAPAT.TabIndex = 5
        '
        'URUNLERI_GONDER
        '
        Me.URUNLERI_GONDER.BackColor = System.Drawing.Color.CornflowerBlue
        Me.URUNLERI_GONDER.FlatAppearance.BorderSize = 0
        Me.URUNLERI_GONDER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.URUNLERI_GONDER.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.URUNLERI_GONDER.ForeColor = System.Drawing.Color.White
        Me.URUNLERI_GONDER.UseVisualStyleBackColor = False
        Me.URUNLERI_GONDER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUNLERI_GONDER.Margin = New System.Windows.Forms.Padding(1)
        Me.URUNLERI_GONDER.Name = "URUNLERI_GONDER"
        Me.URUNLERI_GONDER.Text = "URUNLERI GONDER"
        Me.URUNLERI_GONDER.TabIndex = 6
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.UseVisualStyleBackColor = False
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Text = "KAPAT"
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.TabIndex = 7
        '
        'EntSeting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "EntSeting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EntSeting"
        Me.anapanel.ResumeLayout(False)
        CType(Me.ENT_GRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents ENTEGRASYON_DURUMU As P_POS.MyBaslik
    Friend WithEvents ENT_GRID As System.Windows.Forms.DataGridView
    Friend WithEvents ENT_AC As System.Windows.Forms.Button
    Friend WithEvents ENT_YOGUN As System.Windows.Forms.Button
    Friend WithEvents ENT_KAPAT As System.Windows.Forms.Button
    Friend WithEvents URUNLERI_GONDER As System.Windows.Forms.Button
    Friend WithEvents KAPAT As System.Windows.Forms.Button
End Class
