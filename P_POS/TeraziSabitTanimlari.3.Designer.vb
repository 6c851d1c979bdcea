<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TeraziSabitTanimlari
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
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.POS_SABIT_DARA = New System.Windows.Forms.Label()
        Me.Panel = New P_POS.MyTableLayoutPanel()
        Me.araKaydet = New System.Windows.Forms.TextBox()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.POS_SABIT_DARA, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.Panel, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.araKaydet, 0, 1)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 3
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 602)
        Me.ANA_PANEL.TabIndex = 6
        '
        'POS_SABIT_DARA
        '
        Me.POS_SABIT_DARA.BackColor = System.Drawing.Color.White
        Me.POS_SABIT_DARA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.POS_SABIT_DARA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.POS_SABIT_DARA.ForeColor = System.Drawing.Color.Black
        Me.POS_SABIT_DARA.Location = New System.Drawing.Point(0, 0)
        Me.POS_SABIT_DARA.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.POS_SABIT_DARA.Name = "POS_SABIT_DARA"
        Me.POS_SABIT_DARA.Size = New System.Drawing.Size(385, 39)
        Me.POS_SABIT_DARA.TabIndex = 7
        Me.POS_SABIT_DARA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel
        '
        Me.Panel.ColumnCount = 1
        Me.Panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(1, 62)
        Me.Panel.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.RowCount = 1
        Me.Panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 540.0!))
        Me.Panel.Size = New System.Drawing.Size(384, 540)
        Me.Panel.TabIndex = 6
        '
        'araKaydet
        '
        Me.araKaydet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.araKaydet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.araKaydet.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.araKaydet.Location = New System.Drawing.Point(0, 40)
        Me.araKaydet.Margin = New System.Windows.Forms.Padding(0)
        Me.araKaydet.Name = "araKaydet"
        Me.araKaydet.Size = New System.Drawing.Size(385, 20)
        Me.araKaydet.TabIndex = 0
        '
        'TeraziSabitTanimlari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 602)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TeraziSabitTanimlari"
        Me.Text = "TeraziSabitTanimlari"
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
