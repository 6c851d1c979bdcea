<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BelgeNotuFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BelgeNotuFrm))
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.FK_BELGE_NOTU = New P_POS.MyBaslik()
        Me.NOTLAR_PANEL = New P_POS.MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.panelTahsilat = New P_POS.MyTableLayoutPanel()
        Me.KREDIKARTI = New System.Windows.Forms.Button()
        Me.YEMEKCEKI = New System.Windows.Forms.Button()
        Me.KT_NAKIT = New System.Windows.Forms.Button()
        Me.tahsilatNotu = New System.Windows.Forms.Label()
        Me.TAHSILAT_SEKLI = New System.Windows.Forms.Label()
        Me.nottext = New System.Windows.Forms.TextBox()
        Me.ANA_PANEL.SuspendLayout()
        Me.panelTahsilat.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 2
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.ANA_PANEL.Controls.Add(Me.CANCEL, 1, 0)
        Me.ANA_PANEL.Controls.Add(Me.FK_BELGE_NOTU, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.NOTLAR_PANEL, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.OK, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.panelTahsilat, 0, 4)
        Me.ANA_PANEL.Controls.Add(Me.nottext, 0, 1)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 5
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 500)
        Me.ANA_PANEL.TabIndex = 5
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.White
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.kapat
        Me.CANCEL.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CANCEL.Location = New System.Drawing.Point(324, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(60, 54)
        Me.CANCEL.TabIndex = 2
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'FK_BELGE_NOTU
        '
        Me.FK_BELGE_NOTU.BackColor = System.Drawing.Color.White
        Me.FK_BELGE_NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_BELGE_NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.FK_BELGE_NOTU.ForeColor = System.Drawing.Color.Crimson
        Me.FK_BELGE_NOTU.Location = New System.Drawing.Point(0, 0)
        Me.FK_BELGE_NOTU.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_BELGE_NOTU.Name = "FK_BELGE_NOTU"
        Me.FK_BELGE_NOTU.Size = New System.Drawing.Size(323, 54)
        Me.FK_BELGE_NOTU.TabIndex = 3
        Me.FK_BELGE_NOTU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NOTLAR_PANEL
        '
        Me.NOTLAR_PANEL.ColumnCount = 1
        Me.ANA_PANEL.SetColumnSpan(Me.NOTLAR_PANEL, 2)
        Me.NOTLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.NOTLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.NOTLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NOTLAR_PANEL.Location = New System.Drawing.Point(1, 215)
        Me.NOTLAR_PANEL.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.NOTLAR_PANEL.Name = "NOTLAR_PANEL"
        Me.NOTLAR_PANEL.RowCount = 1
        Me.NOTLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.NOTLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.NOTLAR_PANEL.Size = New System.Drawing.Size(384, 165)
        Me.NOTLAR_PANEL.TabIndex = 6
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.ANA_PANEL.SetColumnSpan(Me.OK, 2)
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(1, 155)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(384, 59)
        Me.OK.TabIndex = 1
        Me.OK.UseVisualStyleBackColor = False
        '
        'panelTahsilat
        '
        Me.panelTahsilat.ColumnCount = 2
        Me.ANA_PANEL.SetColumnSpan(Me.panelTahsilat, 2)
        Me.panelTahsilat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelTahsilat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelTahsilat.Controls.Add(Me.KREDIKARTI, 1, 2)
        Me.panelTahsilat.Controls.Add(Me.YEMEKCEKI, 0, 2)
        Me.panelTahsilat.Controls.Add(Me.KT_NAKIT, 1, 1)
        Me.panelTahsilat.Controls.Add(Me.tahsilatNotu, 0, 1)
        Me.panelTahsilat.Controls.Add(Me.TAHSILAT_SEKLI, 0, 0)
        Me.panelTahsilat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTahsilat.Location = New System.Drawing.Point(0, 380)
        Me.panelTahsilat.Margin = New System.Windows.Forms.Padding(0)
        Me.panelTahsilat.Name = "panelTahsilat"
        Me.panelTahsilat.RowCount = 3
        Me.panelTahsilat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.panelTahsilat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelTahsilat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelTahsilat.Size = New System.Drawing.Size(385, 120)
        Me.panelTahsilat.TabIndex = 8
        '
        'KREDIKARTI
        '
        Me.KREDIKARTI.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KREDIKARTI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KREDIKARTI.FlatAppearance.BorderSize = 0
        Me.KREDIKARTI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KREDIKARTI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KREDIKARTI.ForeColor = System.Drawing.Color.White
        Me.KREDIKARTI.Location = New System.Drawing.Point(193, 72)
        Me.KREDIKARTI.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KREDIKARTI.Name = "KREDIKARTI"
        Me.KREDIKARTI.Size = New System.Drawing.Size(191, 47)
        Me.KREDIKARTI.TabIndex = 5
        Me.KREDIKARTI.Text = "Kredi karti"
        Me.KREDIKARTI.UseVisualStyleBackColor = False
        '
        'YEMEKCEKI
        '
        Me.YEMEKCEKI.BackColor = System.Drawing.Color.DarkBlue
        Me.YEMEKCEKI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YEMEKCEKI.FlatAppearance.BorderSize = 0
        Me.YEMEKCEKI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YEMEKCEKI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.YEMEKCEKI.ForeColor = System.Drawing.Color.White
        Me.YEMEKCEKI.Location = New System.Drawing.Point(1, 72)
        Me.YEMEKCEKI.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.YEMEKCEKI.Name = "YEMEKCEKI"
        Me.YEMEKCEKI.Size = New System.Drawing.Size(191, 47)
        Me.YEMEKCEKI.TabIndex = 4
        Me.YEMEKCEKI.Text = "Yemek ceki"
        Me.YEMEKCEKI.UseVisualStyleBackColor = False
        '
        'KT_NAKIT
        '
        Me.KT_NAKIT.BackColor = System.Drawing.Color.Olive
        Me.KT_NAKIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KT_NAKIT.FlatAppearance.BorderSize = 0
        Me.KT_NAKIT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KT_NAKIT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KT_NAKIT.ForeColor = System.Drawing.Color.White
        Me.KT_NAKIT.Location = New System.Drawing.Point(193, 25)
        Me.KT_NAKIT.Margin = New System.Windows.Forms.Padding(1)
        Me.KT_NAKIT.Name = "KT_NAKIT"
        Me.KT_NAKIT.Size = New System.Drawing.Size(191, 46)
        Me.KT_NAKIT.TabIndex = 1
        Me.KT_NAKIT.Text = "Nakit"
        Me.KT_NAKIT.UseVisualStyleBackColor = False
        '
        'tahsilatNotu
        '
        Me.tahsilatNotu.AutoSize = True
        Me.tahsilatNotu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tahsilatNotu.Location = New System.Drawing.Point(3, 24)
        Me.tahsilatNotu.Name = "tahsilatNotu"
        Me.tahsilatNotu.Size = New System.Drawing.Size(186, 48)
        Me.tahsilatNotu.TabIndex = 3
        Me.tahsilatNotu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TAHSILAT_SEKLI
        '
        Me.TAHSILAT_SEKLI.AutoSize = True
        Me.panelTahsilat.SetColumnSpan(Me.TAHSILAT_SEKLI, 2)
        Me.TAHSILAT_SEKLI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAHSILAT_SEKLI.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TAHSILAT_SEKLI.ForeColor = System.Drawing.Color.Gray
        Me.TAHSILAT_SEKLI.Location = New System.Drawing.Point(3, 0)
        Me.TAHSILAT_SEKLI.Name = "TAHSILAT_SEKLI"
        Me.TAHSILAT_SEKLI.Size = New System.Drawing.Size(379, 24)
        Me.TAHSILAT_SEKLI.TabIndex = 6
        Me.TAHSILAT_SEKLI.Text = "Tahsilat tipi secimi"
        Me.TAHSILAT_SEKLI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nottext
        '
        Me.ANA_PANEL.SetColumnSpan(Me.nottext, 2)
        Me.nottext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nottext.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.nottext.Location = New System.Drawing.Point(1, 56)
        Me.nottext.Margin = New System.Windows.Forms.Padding(1)
        Me.nottext.MaxLength = 150
        Me.nottext.Multiline = True
        Me.nottext.Name = "nottext"
        Me.nottext.Size = New System.Drawing.Size(383, 98)
        Me.nottext.TabIndex = 0
        '
        'BelgeNotuFrm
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
        Me.Name = "BelgeNotuFrm"
        Me.Text = "Belge Notu Gir"
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        Me.panelTahsilat.ResumeLayout(False)
        Me.panelTahsilat.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents CANCEL As System.Windows.Forms.Button
    Friend WithEvents FK_BELGE_NOTU As MyBaslik
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents NOTLAR_PANEL As MyTableLayoutPanel
    Friend WithEvents panelTahsilat As MyTableLayoutPanel
    Friend WithEvents KREDIKARTI As Button
    Friend WithEvents YEMEKCEKI As Button
    Friend WithEvents KT_NAKIT As Button
    Friend WithEvents tahsilatNotu As Label
    Friend WithEvents nottext As TextBox
    Friend WithEvents TAHSILAT_SEKLI As Label
End Class
