<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FK_LokasyonSecimi
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FK_LokasyonSecimi))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.LokasyonSecimi = New System.Windows.Forms.Label()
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
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 500)
        Me.anapanel.TabIndex = 6
        '
        'LokasyonSecimi
        '
        Me.LokasyonSecimi.BackColor = System.Drawing.Color.White
        Me.LokasyonSecimi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LokasyonSecimi.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LokasyonSecimi.ForeColor = System.Drawing.Color.Black
        Me.LokasyonSecimi.Location = New System.Drawing.Point(0, 0)
        Me.LokasyonSecimi.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LokasyonSecimi.Name = "LokasyonSecimi"
        Me.LokasyonSecimi.Size = New System.Drawing.Size(385, 39)
        Me.LokasyonSecimi.TabIndex = 0
        Me.LokasyonSecimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.GRP, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 40)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 1
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 460)
        Me.ANA_PANEL.TabIndex = 1
        '
        'GRP
        '
        Me.GRP.ColumnCount = 1
        Me.GRP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GRP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.GRP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRP.Location = New System.Drawing.Point(1, 0)
        Me.GRP.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.GRP.Name = "GRP"
        Me.GRP.RowCount = 1
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 460.0!))
        Me.GRP.Size = New System.Drawing.Size(384, 460)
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
End Class
