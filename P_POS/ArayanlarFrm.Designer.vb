<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArayanlarFrm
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
        Me.ARAYANLAR = New P_POS.MyBaslik()
        Me.ARAYANLAR_GRID = New System.Windows.Forms.DataGridView()
        Me.YENILE = New System.Windows.Forms.Button()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.ARAYANLAR_GRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.ARAYANLAR, 0, 0)
        Me.anapanel.Controls.Add(Me.ARAYANLAR_GRID, 0, 1)
        Me.anapanel.Controls.Add(Me.YENILE, 0, 2)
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
        'ARAYANLAR
        '
        Me.anapanel.SetColumnSpan(Me.ARAYANLAR, 2)
        Me.ARAYANLAR.BackColor = System.Drawing.Color.White
        Me.ARAYANLAR.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ARAYANLAR.ForeColor = System.Drawing.Color.Crimson
        Me.ARAYANLAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ARAYANLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ARAYANLAR.Margin = New System.Windows.Forms.Padding(1)
        Me.ARAYANLAR.Name = "ARAYANLAR"
        Me.ARAYANLAR.Text = "ARAYANLAR"
        Me.ARAYANLAR.TabIndex = 1
        '
        'ARAYANLAR_GRID
        '
        Me.anapanel.SetColumnSpan(Me.ARAYANLAR_GRID, 2)
        Me.ARAYANLAR_GRID.AllowUserToAddRows = False
        Me.ARAYANLAR_GRID.AllowUserToDeleteRows = False
        Me.ARAYANLAR_GRID.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ARAYANLAR_GRID.BackgroundColor = System.Drawing.Color.White
        Me.ARAYANLAR_GRID.ReadOnly = True
        Me.ARAYANLAR_GRID.RowHeadersVisible = False
        Me.ARAYANLAR_GRID.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ARAYANLAR_GRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ARAYANLAR_GRID.Margin = New System.Windows.Forms.Padding(1)
        Me.ARAYANLAR_GRID.Name = "ARAYANLAR_GRID"
        Me.ARAYANLAR_GRID.TabIndex = 2
        '
        'YENILE
        '
        Me.YENILE.BackColor = System.Drawing.Color.CornflowerBlue
        Me.YENILE.FlatAppearance.BorderSize = 0
        Me.YENILE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YENILE.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.YENILE.ForeColor = System.Drawing.Color.White
        Me.YENILE.UseVisualStyleBackColor = False
        Me.YENILE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YENILE.Margin = New System.Windows.Forms.Padding(1)
        Me.YENILE.Name = "YENILE"
        Me.YENILE.Text = "YENILE"
        Me.YENILE.TabIndex = 3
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
        'ArayanlarFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 500)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "ArayanlarFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ArayanlarFrm"
        Me.anapanel.ResumeLayout(False)
        CType(Me.ARAYANLAR_GRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents ARAYANLAR As P_POS.MyBaslik
    Friend WithEvents ARAYANLAR_GRID As System.Windows.Forms.DataGridView
    Friend WithEvents YENILE As System.Windows.Forms.Button
    Friend WithEvents KAPAT As System.Windows.Forms.Button
End Class
