Imports P_POS
Namespace Global.QUALALIA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SifreGirisFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SifreGirisFrm))
        Me.ana_panel = New MyTableLayoutPanel()
        Me.anapanel = New MyTableLayoutPanel()
        Me.change = New System.Windows.Forms.Button()
        Me.b0 = New System.Windows.Forms.Button()
        Me.b9 = New System.Windows.Forms.Button()
        Me.b8 = New System.Windows.Forms.Button()
        Me.b7 = New System.Windows.Forms.Button()
        Me.b4 = New System.Windows.Forms.Button()
        Me.b5 = New System.Windows.Forms.Button()
        Me.b6 = New System.Windows.Forms.Button()
        Me.KAPAT_XX = New System.Windows.Forms.Button()
        Me.PANEL = New MyTableLayoutPanel()
        Me.bc = New System.Windows.Forms.Button()
        Me.b1 = New System.Windows.Forms.Button()
        Me.b2 = New System.Windows.Forms.Button()
        Me.b3 = New System.Windows.Forms.Button()
        Me.sifreTexti = New System.Windows.Forms.Label()
        Me.logo = New System.Windows.Forms.Label()
        Me.ana_panel.SuspendLayout
        Me.anapanel.SuspendLayout
        Me.PANEL.SuspendLayout
        Me.SuspendLayout
        '
        'ana_panel
        '
        Me.ana_panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ana_panel.ColumnCount = 3
        Me.ana_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.ana_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300!))
        Me.ana_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.ana_panel.Controls.Add(Me.anapanel, 1, 1)
        Me.ana_panel.Controls.Add(Me.logo, 0, 0)
        Me.ana_panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ana_panel.Location = New System.Drawing.Point(0, 0)
        Me.ana_panel.Name = "ana_panel"
        Me.ana_panel.RowCount = 3
        Me.ana_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.ana_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 300!))
        Me.ana_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.ana_panel.Size = New System.Drawing.Size(1312, 883)
        Me.ana_panel.TabIndex = 4
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.Transparent
        Me.anapanel.ColumnCount = 4
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.Controls.Add(Me.change, 0, 0)
        Me.anapanel.Controls.Add(Me.b0, 3, 1)
        Me.anapanel.Controls.Add(Me.b9, 2, 1)
        Me.anapanel.Controls.Add(Me.b8, 1, 1)
        Me.anapanel.Controls.Add(Me.b7, 0, 1)
        Me.anapanel.Controls.Add(Me.b4, 0, 2)
        Me.anapanel.Controls.Add(Me.b5, 1, 2)
        Me.anapanel.Controls.Add(Me.b6, 2, 2)
        Me.anapanel.Controls.Add(Me.KAPAT_XX, 3, 3)
        Me.anapanel.Controls.Add(Me.PANEL, 3, 2)
        Me.anapanel.Controls.Add(Me.b1, 0, 3)
        Me.anapanel.Controls.Add(Me.b2, 1, 3)
        Me.anapanel.Controls.Add(Me.b3, 2, 3)
        Me.anapanel.Controls.Add(Me.sifreTexti, 1, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Font = New System.Drawing.Font("Segoe UI Semibold", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.anapanel.Location = New System.Drawing.Point(506, 291)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.Size = New System.Drawing.Size(300, 300)
        Me.anapanel.TabIndex = 3
        '
        'change
        '
        Me.change.BackColor = System.Drawing.Color.CornflowerBlue
        Me.change.Dock = System.Windows.Forms.DockStyle.Fill
        Me.change.FlatAppearance.BorderSize = 0
        Me.change.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.change.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.change.Font = New System.Drawing.Font("Segoe UI Semibold", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.change.ForeColor = System.Drawing.Color.Red
        Me.change.Location = New System.Drawing.Point(1, 1)
        Me.change.Margin = New System.Windows.Forms.Padding(1)
        Me.change.Name = "change"
        Me.change.Size = New System.Drawing.Size(73, 73)
        Me.change.TabIndex = 9
        Me.change.TabStop = false
        Me.change.Text = "*"
        Me.change.UseVisualStyleBackColor = false
        '
        'b0
        '
        Me.b0.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b0.FlatAppearance.BorderSize = 0
        Me.b0.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b0.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b0.ForeColor = System.Drawing.Color.White
        Me.b0.Location = New System.Drawing.Point(225, 75)
        Me.b0.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b0.Name = "b0"
        Me.b0.Size = New System.Drawing.Size(74, 74)
        Me.b0.TabIndex = 9
        Me.b0.TabStop = false
        Me.b0.Text = "0"
        Me.b0.UseVisualStyleBackColor = false
        '
        'b9
        '
        Me.b9.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b9.FlatAppearance.BorderSize = 0
        Me.b9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b9.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b9.ForeColor = System.Drawing.Color.White
        Me.b9.Location = New System.Drawing.Point(150, 75)
        Me.b9.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b9.Name = "b9"
        Me.b9.Size = New System.Drawing.Size(74, 74)
        Me.b9.TabIndex = 2
        Me.b9.TabStop = false
        Me.b9.Text = "9"
        Me.b9.UseVisualStyleBackColor = false
        '
        'b8
        '
        Me.b8.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b8.FlatAppearance.BorderSize = 0
        Me.b8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b8.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b8.ForeColor = System.Drawing.Color.White
        Me.b8.Location = New System.Drawing.Point(75, 75)
        Me.b8.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b8.Name = "b8"
        Me.b8.Size = New System.Drawing.Size(74, 74)
        Me.b8.TabIndex = 1
        Me.b8.TabStop = false
        Me.b8.Text = "8"
        Me.b8.UseVisualStyleBackColor = false
        '
        'b7
        '
        Me.b7.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b7.FlatAppearance.BorderSize = 0
        Me.b7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b7.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b7.ForeColor = System.Drawing.Color.White
        Me.b7.Location = New System.Drawing.Point(1, 75)
        Me.b7.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.b7.Name = "b7"
        Me.b7.Size = New System.Drawing.Size(73, 74)
        Me.b7.TabIndex = 0
        Me.b7.TabStop = false
        Me.b7.Text = "7"
        Me.b7.UseVisualStyleBackColor = false
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b4.FlatAppearance.BorderSize = 0
        Me.b4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b4.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b4.ForeColor = System.Drawing.Color.White
        Me.b4.Location = New System.Drawing.Point(1, 150)
        Me.b4.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.b4.Name = "b4"
        Me.b4.Size = New System.Drawing.Size(73, 74)
        Me.b4.TabIndex = 3
        Me.b4.TabStop = false
        Me.b4.Text = "4"
        Me.b4.UseVisualStyleBackColor = false
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b5.FlatAppearance.BorderSize = 0
        Me.b5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b5.ForeColor = System.Drawing.Color.White
        Me.b5.Location = New System.Drawing.Point(75, 150)
        Me.b5.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b5.Name = "b5"
        Me.b5.Size = New System.Drawing.Size(74, 74)
        Me.b5.TabIndex = 4
        Me.b5.TabStop = false
        Me.b5.Text = "5"
        Me.b5.UseVisualStyleBackColor = false
        '
        'b6
        '
        Me.b6.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b6.FlatAppearance.BorderSize = 0
        Me.b6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b6.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b6.ForeColor = System.Drawing.Color.White
        Me.b6.Location = New System.Drawing.Point(150, 150)
        Me.b6.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b6.Name = "b6"
        Me.b6.Size = New System.Drawing.Size(74, 74)
        Me.b6.TabIndex = 5
        Me.b6.TabStop = false
        Me.b6.Text = "6"
        Me.b6.UseVisualStyleBackColor = false
        '
        'KAPAT_XX
        '
        Me.KAPAT_XX.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT_XX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT_XX.FlatAppearance.BorderSize = 0
        Me.KAPAT_XX.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.KAPAT_XX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT_XX.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.KAPAT_XX.ForeColor = System.Drawing.Color.White
        Me.KAPAT_XX.Image = My.Resources.Resources.kapatBeyaz32
        Me.KAPAT_XX.Location = New System.Drawing.Point(225, 225)
        Me.KAPAT_XX.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.KAPAT_XX.Name = "KAPAT_XX"
        Me.KAPAT_XX.Size = New System.Drawing.Size(74, 74)
        Me.KAPAT_XX.TabIndex = 16
        Me.KAPAT_XX.TabStop = false
        Me.KAPAT_XX.UseVisualStyleBackColor = false
        '
        'PANEL
        '
        Me.PANEL.ColumnCount = 1
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.PANEL.Controls.Add(Me.bc, 0, 0)
        Me.PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL.Location = New System.Drawing.Point(225, 150)
        Me.PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.PANEL.Name = "PANEL"
        Me.PANEL.RowCount = 1
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.PANEL.Size = New System.Drawing.Size(75, 75)
        Me.PANEL.TabIndex = 19
        '
        'bc
        '
        Me.bc.BackColor = System.Drawing.Color.RosyBrown
        Me.bc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bc.FlatAppearance.BorderSize = 0
        Me.bc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.bc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bc.Font = New System.Drawing.Font("Segoe UI Semibold", 20.5!, System.Drawing.FontStyle.Bold)
        Me.bc.ForeColor = System.Drawing.Color.White
        Me.bc.Location = New System.Drawing.Point(0, 0)
        Me.bc.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.bc.Name = "bc"
        Me.bc.Size = New System.Drawing.Size(74, 74)
        Me.bc.TabIndex = 8
        Me.bc.TabStop = false
        Me.bc.Text = "C"
        Me.bc.UseVisualStyleBackColor = false
        '
        'b1
        '
        Me.b1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b1.FlatAppearance.BorderSize = 0
        Me.b1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b1.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b1.ForeColor = System.Drawing.Color.White
        Me.b1.Location = New System.Drawing.Point(1, 225)
        Me.b1.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(73, 74)
        Me.b1.TabIndex = 12
        Me.b1.TabStop = false
        Me.b1.Text = "1"
        Me.b1.UseVisualStyleBackColor = false
        '
        'b2
        '
        Me.b2.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b2.FlatAppearance.BorderSize = 0
        Me.b2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b2.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b2.ForeColor = System.Drawing.Color.White
        Me.b2.Location = New System.Drawing.Point(75, 225)
        Me.b2.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b2.Name = "b2"
        Me.b2.Size = New System.Drawing.Size(74, 74)
        Me.b2.TabIndex = 13
        Me.b2.TabStop = false
        Me.b2.Text = "2"
        Me.b2.UseVisualStyleBackColor = false
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b3.FlatAppearance.BorderSize = 0
        Me.b3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b3.ForeColor = System.Drawing.Color.White
        Me.b3.Location = New System.Drawing.Point(150, 225)
        Me.b3.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b3.Name = "b3"
        Me.b3.Size = New System.Drawing.Size(74, 74)
        Me.b3.TabIndex = 6
        Me.b3.TabStop = false
        Me.b3.Text = "3"
        Me.b3.UseVisualStyleBackColor = false
        '
        'sifreTexti
        '
        Me.sifreTexti.AutoSize = true
        Me.sifreTexti.BackColor = System.Drawing.Color.CornflowerBlue
        Me.anapanel.SetColumnSpan(Me.sifreTexti, 3)
        Me.sifreTexti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sifreTexti.Font = New System.Drawing.Font("Tahoma", 14!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.sifreTexti.ForeColor = System.Drawing.Color.White
        Me.sifreTexti.Location = New System.Drawing.Point(75, 1)
        Me.sifreTexti.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.sifreTexti.Name = "sifreTexti"
        Me.sifreTexti.Size = New System.Drawing.Size(224, 73)
        Me.sifreTexti.TabIndex = 20
        Me.sifreTexti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'logo
        '
        Me.logo.BackColor = System.Drawing.Color.Transparent
        Me.ana_panel.SetColumnSpan(Me.logo, 3)
        Me.logo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.logo.Image = CType(resources.GetObject("logo.Image"),System.Drawing.Image)
        Me.logo.Location = New System.Drawing.Point(0, 131)
        Me.logo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.logo.Name = "logo"
        Me.logo.Size = New System.Drawing.Size(1312, 150)
        Me.logo.TabIndex = 18
        '
        'SifreGirisFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1312, 883)
        Me.Controls.Add(Me.ana_panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Name = "SifreGirisFrm"
        Me.Text = "Sifre"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ana_panel.ResumeLayout(false)
        Me.anapanel.ResumeLayout(false)
        Me.anapanel.PerformLayout
        Me.PANEL.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents b2 As System.Windows.Forms.Button
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents b0 As System.Windows.Forms.Button
    Friend WithEvents b9 As System.Windows.Forms.Button
    Friend WithEvents b7 As System.Windows.Forms.Button
    Friend WithEvents b4 As System.Windows.Forms.Button
    Friend WithEvents b5 As System.Windows.Forms.Button
    Friend WithEvents b6 As System.Windows.Forms.Button
    Friend WithEvents b3 As System.Windows.Forms.Button
    Friend WithEvents KAPAT_XX As System.Windows.Forms.Button
    Friend WithEvents logo As System.Windows.Forms.Label
    Friend WithEvents change As System.Windows.Forms.Button
    Friend WithEvents bc As System.Windows.Forms.Button
    Friend WithEvents b8 As System.Windows.Forms.Button
    Friend WithEvents ana_panel As MyTableLayoutPanel
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents PANEL As MyTableLayoutPanel
    Friend WithEvents sifreTexti As Label
End Class
End Namespace
