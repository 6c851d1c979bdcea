<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BagliUrun
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.urunAdi = New System.Windows.Forms.Label()
        Me.urunPanel = New P_POS.MyTableLayoutPanel()
        Me.anaPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 1
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.urunAdi, 0, 0)
        Me.anaPanel.Controls.Add(Me.urunPanel, 0, 1)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 2
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(600, 400)
        Me.anaPanel.TabIndex = 1
        '
        'urunAdi
        '
        Me.urunAdi.Dock = System.Windows.Forms.DockStyle.Right
        Me.urunAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.urunAdi.Image = My.Resources.Resources.close_window_48_3
        Me.urunAdi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.urunAdi.Location = New System.Drawing.Point(1, 0)
        Me.urunAdi.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.urunAdi.Name = "urunAdi"
        Me.urunAdi.Size = New System.Drawing.Size(598, 60)
        Me.urunAdi.TabIndex = 10
        Me.urunAdi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'urunPanel
        '
        Me.urunPanel.AutoSize = True
        Me.urunPanel.ColumnCount = 1
        Me.urunPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.urunPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.urunPanel.Location = New System.Drawing.Point(1, 61)
        Me.urunPanel.Margin = New System.Windows.Forms.Padding(1)
        Me.urunPanel.Name = "urunPanel"
        Me.urunPanel.RowCount = 1
        Me.urunPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.urunPanel.Size = New System.Drawing.Size(598, 338)
        Me.urunPanel.TabIndex = 0
        '
        'BagliUrun
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BagliUrun"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
