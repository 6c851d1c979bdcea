<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MerkezdenGelenPaketFrm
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
        Me.MERKEZDEN_GELEN_PAKETLER = New P_POS.MyBaslik()
        Me.PAKET_GRID = New System.Windows.Forms.DataGridView()
        Me.PAKETI_AL = New System.Windows.Forms.Button()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.PAKET_GRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.MERKEZDEN_GELEN_PAKETLER, 0, 0)
        Me.anapanel.Controls.Add(Me.PAKET_GRID, 0, 1)
        Me.anapanel.Controls.Add(Me.PAKETI_AL, 0, 2)
        Me.anapanel.Controls.Add(Me.KAPAT, 1, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(700, 500)
        Me.anapanel.TabIndex = 0
        '
        'MERKEZDEN_GELEN_PAKETLER
        '
        Me.anapanel.SetColumnSpan(Me.MERKEZDEN_GELEN_PAKETLER, 2)
        Me.MERKEZDEN_GELEN_PAKETLER.BackColor = System.Drawing.Color.White
        Me.MERKEZDEN_GELEN_PAKETLER.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.MERKEZDEN_GELEN_PAKETLER.ForeColor = System.Drawing.Color.Crimson
        Me.MERKEZDEN_GELEN_PAKETLER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MERKEZDEN_GELEN_PAKETLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MERKEZDEN_GELEN_PAKETLER.Margin = New System.Windows.Forms.Padding(1)
        Me.MERKEZDEN_GELEN_PAKETLER.Name = "MERKEZDEN_GELEN_PAKETLER"
        Me.MERKEZDEN_GELEN_PAKETLER.Text = "MERKEZDEN GELEN PAKETLER"
        Me.MERKEZDEN_GELEN_PAKETLER.TabIndex = 1
        '
        'PAKET_GRID
        '
        Me.anapanel.SetColumnSpan(Me.PAKET_GRID, 2)
        Me.PAKET_GRID.AllowUserToAddRows = False
        Me.PAKET_GRID.AllowUserToDeleteRows = False
        Me.PAKET_GRID.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.PAKET_GRID.BackgroundColor = System.Drawing.Color.White
        Me.PAKET_GRID.ReadOnly = True
        Me.PAKET_GRID.RowHeadersVisible = False
        Me.PAKET_GRID.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PAKET_GRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKET_GRID.Margin = New System.Windows.Forms.Padding(1)
        Me.PAKET_GRID.Name = "PAKET_GRID"
        Me.PAKET_GRID.TabIndex = 2
        '
        'PAKETI_AL
        '
        Me.PAKETI_AL.BackColor = System.Drawing.Color.CornflowerBlue
        Me.PAKETI_AL.FlatAppearance.BorderSize = 0
        Me.PAKETI_AL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAKETI_AL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PAKETI_AL.ForeColor = System.Drawing.Color.White
        Me.PAKETI_AL.UseVisualStyleBackColor = False
        Me.PAKETI_AL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKETI_AL.Margin = New System.Windows.Forms.Padding(1)
        Me.PAKETI_AL.Name = "PAKETI_AL"
        Me.PAKETI_AL.Text = "PAKETI AL"
        Me.PAKETI_AL.TabIndex = 3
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
        Me.KAPAT.TabIndex = 4
        '
        'MerkezdenGelenPaketFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 500)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "MERKEZDEN_GELEN_PAKET"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MerkezdenGelenPaketFrm"
        Me.anapanel.ResumeLayout(False)
        CType(Me.PAKET_GRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents MERKEZDEN_GELEN_PAKETLER As P_POS.MyBaslik
    Friend WithEvents PAKET_GRID As System.Windows.Forms.DataGridView
    Friend WithEvents PAKETI_AL As System.Windows.Forms.Button
    Friend WithEvents KAPAT As System.Windows.Forms.Button
End Class
