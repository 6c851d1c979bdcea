<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FK_LokasyonSecimi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FK_LokasyonSecimi))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.LokasyonSecimi = New P_POS.MyBaslik()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.GRP = New P_POS.MyTableLayoutPanel()
        Me.anapanel.SuspendLayout()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 1
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Controls.Add(Me.LokasyonSecimi, 0, 0)
        Me.anapanel.Controls.Add(Me.ANA_PANEL, 0, 1)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 2
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 500)
        Me.anapanel.TabIndex = 6
        '
        'LokasyonSecimi
        '
        Me.LokasyonSecimi.BackColor = System.Drawing.Color.White
        Me.LokasyonSecimi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LokasyonSecimi.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.LokasyonSecimi.ForeColor = System.Drawing.Color.Crimson
        Me.LokasyonSecimi.Image = My.Resources.Resources.close_window_48_3
        Me.LokasyonSecimi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LokasyonSecimi.Location = New System.Drawing.Point(0, 0)
        Me.LokasyonSecimi.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LokasyonSecimi.Name = "LokasyonSecimi"
        Me.LokasyonSecimi.Size = New System.Drawing.Size(385, 54)
        Me.LokasyonSecimi.TabIndex = 0
        Me.LokasyonSecimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.GRP, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 55)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 1
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 445)
        Me.ANA_PANEL.TabIndex = 1
        '
        'GRP
        '
        Me.GRP.BackColor = System.Drawing.Color.White
        Me.GRP.ColumnCount = 1
        Me.GRP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GRP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.GRP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRP.Location = New System.Drawing.Point(1, 0)
        Me.GRP.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.GRP.Name = "GRP"
        Me.GRP.RowCount = 1
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 445.0!))
        Me.GRP.Size = New System.Drawing.Size(384, 445)
        Me.GRP.TabIndex = 0
        '
        'FK_LokasyonSecimi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 500)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FK_LokasyonSecimi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FK_LokasyonSecimi"
        Me.anapanel.ResumeLayout(False)
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents LokasyonSecimi As P_POS.MyBaslik
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents GRP As MyTableLayoutPanel
End Class
