<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TahsilatEkButonlar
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
        Me.PanelButon = New P_POS.MyTableLayoutPanel()
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.BASLIK = New P_POS.MyBaslik()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.anapanel.SuspendLayout()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelButon
        '
        Me.PanelButon.ColumnCount = 1
        Me.PanelButon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PanelButon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PanelButon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelButon.Location = New System.Drawing.Point(1, 0)
        Me.PanelButon.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.PanelButon.Name = "PanelButon"
        Me.PanelButon.RowCount = 1
        Me.PanelButon.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PanelButon.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 315.0!))
        Me.PanelButon.Size = New System.Drawing.Size(799, 328)
        Me.PanelButon.TabIndex = 0
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.anapanel.Controls.Add(Me.KAPAT, 1, 0)
        Me.anapanel.Controls.Add(Me.BASLIK, 0, 0)
        Me.anapanel.Controls.Add(Me.ANA_PANEL, 0, 1)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 2
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.anapanel.Size = New System.Drawing.Size(800, 400)
        Me.anapanel.TabIndex = 6
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(721, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(78, 71)
        Me.KAPAT.TabIndex = 19
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.anapanel.SetColumnSpan(Me.ANA_PANEL, 2)
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.PanelButon, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 72)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 1
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 517.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(800, 328)
        Me.ANA_PANEL.TabIndex = 1
        '
        'TahsilatEkButonlar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(800, 400)
        Me.Controls.Add(Me.anapanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "TahsilatEkButonlar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TahsilatEkButonlar"
        Me.anapanel.ResumeLayout(False)
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelButon As MyTableLayoutPanel
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents KAPAT As Button
    Friend WithEvents BASLIK As MyBaslik
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
End Class
