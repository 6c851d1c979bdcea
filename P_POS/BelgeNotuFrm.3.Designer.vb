<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BelgeNotuFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BelgeNotuFrm))
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.nottext = New System.Windows.Forms.TextBox()
        Me.NOTLAR_PANEL = New P_POS.MyTableLayoutPanel()
        Me.FK_BELGE_NOTU = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.cID = New System.Windows.Forms.Label()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.Crimson
        Me.ANA_PANEL.SetColumnSpan(Me.CANCEL, 2)
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.frmKapat
        Me.CANCEL.Location = New System.Drawing.Point(269, 140)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(115, 74)
        Me.CANCEL.TabIndex = 2
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 4
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ANA_PANEL.Controls.Add(Me.nottext, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.NOTLAR_PANEL, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.FK_BELGE_NOTU, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.OK, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.cID, 3, 2)
        Me.ANA_PANEL.Controls.Add(Me.CANCEL, 2, 2)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 4
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 500)
        Me.ANA_PANEL.TabIndex = 5
        '
        'nottext
        '
        Me.ANA_PANEL.SetColumnSpan(Me.nottext, 4)
        Me.nottext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nottext.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.nottext.Location = New System.Drawing.Point(1, 41)
        Me.nottext.Margin = New System.Windows.Forms.Padding(1)
        Me.nottext.MaxLength = 150
        Me.nottext.Multiline = True
        Me.nottext.Name = "nottext"
        Me.nottext.Size = New System.Drawing.Size(383, 98)
        Me.nottext.TabIndex = 0
        '
        'NOTLAR_PANEL
        '
        Me.NOTLAR_PANEL.ColumnCount = 1
        Me.ANA_PANEL.SetColumnSpan(Me.NOTLAR_PANEL, 4)
        Me.NOTLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.NOTLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.NOTLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NOTLAR_PANEL.Location = New System.Drawing.Point(1, 480)
        Me.NOTLAR_PANEL.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.NOTLAR_PANEL.Name = "NOTLAR_PANEL"
        Me.NOTLAR_PANEL.RowCount = 1
        Me.NOTLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.NOTLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.NOTLAR_PANEL.Size = New System.Drawing.Size(384, 20)
        Me.NOTLAR_PANEL.TabIndex = 6
        '
        'FK_BELGE_NOTU
        '
        Me.FK_BELGE_NOTU.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.SetColumnSpan(Me.FK_BELGE_NOTU, 4)
        Me.FK_BELGE_NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_BELGE_NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.FK_BELGE_NOTU.ForeColor = System.Drawing.Color.Black
        Me.FK_BELGE_NOTU.Location = New System.Drawing.Point(0, 0)
        Me.FK_BELGE_NOTU.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_BELGE_NOTU.Name = "FK_BELGE_NOTU"
        Me.FK_BELGE_NOTU.Size = New System.Drawing.Size(385, 39)
        Me.FK_BELGE_NOTU.TabIndex = 7
        Me.FK_BELGE_NOTU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.OK.Location = New System.Drawing.Point(1, 140)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(267, 74)
        Me.OK.TabIndex = 1
        Me.OK.UseVisualStyleBackColor = False
        '
        'cID
        '
        Me.cID.AutoSize = True
        Me.cID.Location = New System.Drawing.Point(3, 215)
        Me.cID.Name = "cID"
        Me.cID.Size = New System.Drawing.Size(0, 19)
        Me.cID.TabIndex = 5
        Me.cID.Visible = False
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
        Me.Opacity = 0.98R
        Me.Text = "Belge Notu Gir"
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cID As System.Windows.Forms.Label
End Class
