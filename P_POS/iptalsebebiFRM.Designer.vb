<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class iptalsebebiFRM
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iptalsebebiFRM))
        Me.nottext = New System.Windows.Forms.TextBox()
        Me.SEBEPLER_PANEL = New P_POS.MyTableLayoutPanel()
        Me.SEC = New System.Windows.Forms.Button()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.IPTALSEBINISEC = New P_POS.MyBaslik()
        Me.ZAYI = New System.Windows.Forms.CheckBox()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'nottext
        '
        Me.ANA_PANEL.SetColumnSpan(Me.nottext, 3)
        Me.nottext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nottext.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.nottext.Location = New System.Drawing.Point(1, 56)
        Me.nottext.Margin = New System.Windows.Forms.Padding(1)
        Me.nottext.MaxLength = 150
        Me.nottext.Multiline = True
        Me.nottext.Name = "nottext"
        Me.nottext.Size = New System.Drawing.Size(383, 113)
        Me.nottext.TabIndex = 0
        '
        'SEBEPLER_PANEL
        '
        Me.SEBEPLER_PANEL.ColumnCount = 1
        Me.ANA_PANEL.SetColumnSpan(Me.SEBEPLER_PANEL, 3)
        Me.SEBEPLER_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SEBEPLER_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.SEBEPLER_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEBEPLER_PANEL.Location = New System.Drawing.Point(1, 276)
        Me.SEBEPLER_PANEL.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.SEBEPLER_PANEL.Name = "SEBEPLER_PANEL"
        Me.SEBEPLER_PANEL.RowCount = 1
        Me.SEBEPLER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SEBEPLER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 239.0!))
        Me.SEBEPLER_PANEL.Size = New System.Drawing.Size(384, 224)
        Me.SEBEPLER_PANEL.TabIndex = 6
        '
        'SEC
        '
        Me.SEC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.ANA_PANEL.SetColumnSpan(Me.SEC, 3)
        Me.SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEC.Enabled = False
        Me.SEC.FlatAppearance.BorderSize = 0
        Me.SEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SEC.ForeColor = System.Drawing.Color.White
        Me.SEC.Image = My.Resources.Resources.ok
        Me.SEC.Location = New System.Drawing.Point(0, 170)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(384, 60)
        Me.SEC.TabIndex = 1
        Me.SEC.UseVisualStyleBackColor = False
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 3
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.ANA_PANEL.Controls.Add(Me.nottext, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.SEBEPLER_PANEL, 0, 4)
        Me.ANA_PANEL.Controls.Add(Me.IPTALSEBINISEC, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.ZAYI, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.VAZGEC, 2, 0)
        Me.ANA_PANEL.Controls.Add(Me.SEC, 0, 2)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 5
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 500)
        Me.ANA_PANEL.TabIndex = 6
        '
        'IPTALSEBINISEC
        '
        Me.IPTALSEBINISEC.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.SetColumnSpan(Me.IPTALSEBINISEC, 2)
        Me.IPTALSEBINISEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IPTALSEBINISEC.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.IPTALSEBINISEC.ForeColor = System.Drawing.Color.Crimson
        Me.IPTALSEBINISEC.Location = New System.Drawing.Point(0, 0)
        Me.IPTALSEBINISEC.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.IPTALSEBINISEC.Name = "IPTALSEBINISEC"
        Me.IPTALSEBINISEC.Size = New System.Drawing.Size(324, 54)
        Me.IPTALSEBINISEC.TabIndex = 7
        Me.IPTALSEBINISEC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZAYI
        '
        Me.ZAYI.AutoSize = True
        Me.ZAYI.BackColor = System.Drawing.Color.Crimson
        Me.ANA_PANEL.SetColumnSpan(Me.ZAYI, 3)
        Me.ZAYI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZAYI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ZAYI.ForeColor = System.Drawing.Color.Transparent
        Me.ZAYI.Location = New System.Drawing.Point(1, 231)
        Me.ZAYI.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.ZAYI.Name = "ZAYI"
        Me.ZAYI.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ZAYI.Size = New System.Drawing.Size(383, 44)
        Me.ZAYI.TabIndex = 9
        Me.ZAYI.Text = "Zayii"
        Me.ZAYI.UseVisualStyleBackColor = False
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
        Me.VAZGEC.Location = New System.Drawing.Point(324, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(60, 55)
        Me.VAZGEC.TabIndex = 8
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'iptalsebebiFRM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.ANA_PANEL)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "iptalsebebiFRM"
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents nottext As TextBox
    Friend WithEvents SEC As System.Windows.Forms.Button
    Friend WithEvents IPTALSEBINISEC As MyBaslik
    Friend WithEvents VAZGEC As System.Windows.Forms.Button
    Friend WithEvents ZAYI As System.Windows.Forms.CheckBox
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents SEBEPLER_PANEL As MyTableLayoutPanel
End Class
