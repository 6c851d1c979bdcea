<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IkramSebebiFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IkramSebebiFrm))
        Me.nottext = New System.Windows.Forms.TextBox()
        Me.SEBEPLER_PANEL = New P_POS.MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.ana = New P_POS.MyTableLayoutPanel()
        Me.IKRAM_SEBEPLERI = New System.Windows.Forms.Label()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.ana.SuspendLayout()
        Me.SuspendLayout()
        '
        'nottext
        '
        Me.ana.SetColumnSpan(Me.nottext, 3)
        Me.nottext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nottext.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.nottext.Location = New System.Drawing.Point(1, 41)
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
        Me.ana.SetColumnSpan(Me.SEBEPLER_PANEL, 3)
        Me.SEBEPLER_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SEBEPLER_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.SEBEPLER_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEBEPLER_PANEL.Location = New System.Drawing.Point(1, 216)
        Me.SEBEPLER_PANEL.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.SEBEPLER_PANEL.Name = "SEBEPLER_PANEL"
        Me.SEBEPLER_PANEL.RowCount = 1
        Me.SEBEPLER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SEBEPLER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 284.0!))
        Me.SEBEPLER_PANEL.Size = New System.Drawing.Size(384, 284)
        Me.SEBEPLER_PANEL.TabIndex = 6
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.Enabled = False
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = Global.P_POS.My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(77, 155)
        Me.OK.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(230, 60)
        Me.OK.TabIndex = 1
        Me.OK.UseVisualStyleBackColor = False
        '
        'ana
        '
        Me.ana.ColumnCount = 3
        Me.ana.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ana.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.ana.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ana.Controls.Add(Me.nottext, 0, 1)
        Me.ana.Controls.Add(Me.SEBEPLER_PANEL, 0, 3)
        Me.ana.Controls.Add(Me.IKRAM_SEBEPLERI, 0, 0)
        Me.ana.Controls.Add(Me.OK, 1, 2)
        Me.ana.Controls.Add(Me.CANCEL, 0, 2)
        Me.ana.Controls.Add(Me.VAZGEC, 2, 2)
        Me.ana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ana.Location = New System.Drawing.Point(0, 0)
        Me.ana.Margin = New System.Windows.Forms.Padding(0)
        Me.ana.Name = "ana"
        Me.ana.RowCount = 4
        Me.ana.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.ana.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.ana.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.ana.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ana.Size = New System.Drawing.Size(385, 500)
        Me.ana.TabIndex = 7
        '
        'IKRAM_SEBEPLERI
        '
        Me.IKRAM_SEBEPLERI.BackColor = System.Drawing.Color.White
        Me.ana.SetColumnSpan(Me.IKRAM_SEBEPLERI, 3)
        Me.IKRAM_SEBEPLERI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IKRAM_SEBEPLERI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.IKRAM_SEBEPLERI.ForeColor = System.Drawing.Color.Black
        Me.IKRAM_SEBEPLERI.Location = New System.Drawing.Point(0, 0)
        Me.IKRAM_SEBEPLERI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.IKRAM_SEBEPLERI.Name = "IKRAM_SEBEPLERI"
        Me.IKRAM_SEBEPLERI.Size = New System.Drawing.Size(385, 39)
        Me.IKRAM_SEBEPLERI.TabIndex = 7
        Me.IKRAM_SEBEPLERI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.MediumPurple
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = Global.P_POS.My.Resources.Resources.geri
        Me.CANCEL.Location = New System.Drawing.Point(1, 155)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(75, 60)
        Me.CANCEL.TabIndex = 2
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.Crimson
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = Global.P_POS.My.Resources.Resources.frmKapat
        Me.VAZGEC.Location = New System.Drawing.Point(308, 155)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(76, 60)
        Me.VAZGEC.TabIndex = 8
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'IkramSebebiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.ana)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IkramSebebiFrm"
        Me.Text = "iptal_sebebi"
        Me.ana.ResumeLayout(False)
        Me.ana.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CANCEL As System.Windows.Forms.Button
End Class
