<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StokIstihbaratDegis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StokIstihbaratDegis))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.STOK_AD = New P_POS.MyBaslik()
        Me.klavye = New System.Windows.Forms.Button()
        Me.SEC = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.Value = New System.Windows.Forms.TextBox()
        Me.anapanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 3
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00001!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.anapanel.Controls.Add(Me.STOK_AD, 0, 0)
        Me.anapanel.Controls.Add(Me.klavye, 0, 2)
        Me.anapanel.Controls.Add(Me.SEC, 1, 2)
        Me.anapanel.Controls.Add(Me.VAZGEC, 2, 0)
        Me.anapanel.Controls.Add(Me.Value, 0, 1)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anapanel.Size = New System.Drawing.Size(500, 190)
        Me.anapanel.TabIndex = 5
        '
        'STOK_AD
        '
        Me.STOK_AD.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.STOK_AD, 2)
        Me.STOK_AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.STOK_AD.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.STOK_AD.ForeColor = System.Drawing.Color.Crimson
        Me.STOK_AD.Location = New System.Drawing.Point(0, 0)
        Me.STOK_AD.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.STOK_AD.Name = "STOK_AD"
        Me.STOK_AD.Size = New System.Drawing.Size(434, 54)
        Me.STOK_AD.TabIndex = 21
        Me.STOK_AD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.Crimson
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = CType(resources.GetObject("klavye.Image"), System.Drawing.Image)
        Me.klavye.Location = New System.Drawing.Point(1, 131)
        Me.klavye.Margin = New System.Windows.Forms.Padding(1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(215, 58)
        Me.klavye.TabIndex = 18
        Me.klavye.TabStop = False
        Me.klavye.UseVisualStyleBackColor = False
        '
        'SEC
        '
        Me.SEC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.anapanel.SetColumnSpan(Me.SEC, 2)
        Me.SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEC.FlatAppearance.BorderSize = 0
        Me.SEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SEC.ForeColor = System.Drawing.Color.White
        Me.SEC.Image = My.Resources.Resources.ok
        Me.SEC.Location = New System.Drawing.Point(217, 131)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(282, 58)
        Me.SEC.TabIndex = 14
        Me.SEC.TabStop = False
        Me.SEC.UseVisualStyleBackColor = False
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.VAZGEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(434, 1)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(65, 53)
        Me.VAZGEC.TabIndex = 19
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'Value
        '
        Me.anapanel.SetColumnSpan(Me.Value, 3)
        Me.Value.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Value.Location = New System.Drawing.Point(3, 58)
        Me.Value.Multiline = True
        Me.Value.Name = "Value"
        Me.Value.Size = New System.Drawing.Size(494, 69)
        Me.Value.TabIndex = 22
        '
        'StokIstihbaratDegis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 190)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "StokIstihbaratDegis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "KuponFrm"
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents klavye As System.Windows.Forms.Button
    Friend WithEvents VAZGEC As System.Windows.Forms.Button
    Friend WithEvents SEC As System.Windows.Forms.Button
    Friend WithEvents STOK_AD As MyBaslik
    Friend WithEvents Value As System.Windows.Forms.TextBox
End Class
