<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dizaynSecici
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
        Me.DizaynlarPanel = New P_POS.MyTableLayoutPanel()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.BIR_DIZAYN_SECINIZ = New P_POS.MyBaslik()
        Me.YAZDIRMA = New System.Windows.Forms.Label()
        Me.anaPanel.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DizaynlarPanel
        '
        Me.DizaynlarPanel.BackColor = System.Drawing.Color.White
        Me.DizaynlarPanel.ColumnCount = 1
        Me.DizaynlarPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DizaynlarPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.DizaynlarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DizaynlarPanel.Location = New System.Drawing.Point(1, 55)
        Me.DizaynlarPanel.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.DizaynlarPanel.Name = "DizaynlarPanel"
        Me.DizaynlarPanel.RowCount = 1
        Me.DizaynlarPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DizaynlarPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 395.0!))
        Me.DizaynlarPanel.Size = New System.Drawing.Size(799, 395)
        Me.DizaynlarPanel.TabIndex = 7
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 1
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.DizaynlarPanel, 0, 1)
        Me.anaPanel.Controls.Add(Me.baslikPanel, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 2
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(800, 450)
        Me.anaPanel.TabIndex = 9
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.baslikPanel.Controls.Add(Me.BIR_DIZAYN_SECINIZ, 0, 0)
        Me.baslikPanel.Controls.Add(Me.YAZDIRMA, 1, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(800, 55)
        Me.baslikPanel.TabIndex = 8
        '
        'BIR_DIZAYN_SECINIZ
        '
        Me.BIR_DIZAYN_SECINIZ.BackColor = System.Drawing.Color.White
        Me.BIR_DIZAYN_SECINIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BIR_DIZAYN_SECINIZ.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BIR_DIZAYN_SECINIZ.ForeColor = System.Drawing.Color.Crimson
        Me.BIR_DIZAYN_SECINIZ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BIR_DIZAYN_SECINIZ.Location = New System.Drawing.Point(3, 0)
        Me.BIR_DIZAYN_SECINIZ.Margin = New System.Windows.Forms.Padding(3, 0, 0, 1)
        Me.BIR_DIZAYN_SECINIZ.Name = "BIR_DIZAYN_SECINIZ"
        Me.BIR_DIZAYN_SECINIZ.Size = New System.Drawing.Size(737, 54)
        Me.BIR_DIZAYN_SECINIZ.TabIndex = 0
        Me.BIR_DIZAYN_SECINIZ.Text = "BIR_YAZICI_SECINIZ"
        Me.BIR_DIZAYN_SECINIZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'YAZDIRMA
        '
        Me.YAZDIRMA.Dock = System.Windows.Forms.DockStyle.Right
        Me.YAZDIRMA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.YAZDIRMA.Image = My.Resources.Resources.kapat
        Me.YAZDIRMA.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.YAZDIRMA.Location = New System.Drawing.Point(743, 0)
        Me.YAZDIRMA.Name = "YAZDIRMA"
        Me.YAZDIRMA.Size = New System.Drawing.Size(54, 55)
        Me.YAZDIRMA.TabIndex = 9
        Me.YAZDIRMA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dizaynSecici
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "dizaynSecici"
        Me.Text = "FastReportDosyaSecici"
        Me.anaPanel.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DizaynlarPanel As P_POS.MyTableLayoutPanel
    Friend WithEvents anaPanel As P_POS.MyTableLayoutPanel
    Friend WithEvents baslikPanel As P_POS.MyTableLayoutPanel
    Friend WithEvents BIR_DIZAYN_SECINIZ As P_POS.MyBaslik
    Friend WithEvents YAZDIRMA As System.Windows.Forms.Label
End Class
