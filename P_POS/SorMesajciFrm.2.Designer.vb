<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SorMesajciFrm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SorMesajciFrm))
        Me.TOL_TIP = New System.Windows.Forms.ToolTip(Me.components)
        Me.PANEL = New P_POS.MyTableLayoutPanel()
        Me.MESAJ = New DevExpress.XtraEditors.LabelControl()
        Me.TxtNotu = New System.Windows.Forms.TextBox()
        Me.EVET = New DevExpress.XtraEditors.LabelControl()
        Me.HAYIR = New DevExpress.XtraEditors.LabelControl()
        Me.PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'PANEL
        '
        Me.PANEL.ColumnCount = 2
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL.Controls.Add(Me.MESAJ, 0, 0)
        Me.PANEL.Controls.Add(Me.TxtNotu, 0, 1)
        Me.PANEL.Controls.Add(Me.EVET, 0, 2)
        Me.PANEL.Controls.Add(Me.HAYIR, 1, 2)
        Me.PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL.Location = New System.Drawing.Point(0, 0)
        Me.PANEL.Margin = New System.Windows.Forms.Padding(1)
        Me.PANEL.Name = "PANEL"
        Me.PANEL.Padding = New System.Windows.Forms.Padding(1)
        Me.PANEL.RowCount = 3
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.PANEL.Size = New System.Drawing.Size(650, 349)
        Me.PANEL.TabIndex = 0
        '
        'MESAJ
        '
        Me.MESAJ.AllowHtmlString = True
        Me.MESAJ.Appearance.BackColor = System.Drawing.Color.Black
        Me.MESAJ.Appearance.BackColor2 = System.Drawing.Color.Red
        Me.MESAJ.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.MESAJ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.MESAJ.Appearance.ForeColor = System.Drawing.Color.White
        Me.MESAJ.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.MESAJ.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.MESAJ.Appearance.Options.UseBackColor = True
        Me.MESAJ.Appearance.Options.UseBorderColor = True
        Me.MESAJ.Appearance.Options.UseFont = True
        Me.MESAJ.Appearance.Options.UseForeColor = True
        Me.MESAJ.Appearance.Options.UseImageAlign = True
        Me.MESAJ.Appearance.Options.UseTextOptions = True
        Me.MESAJ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.MESAJ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.MESAJ.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.MESAJ.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PANEL.SetColumnSpan(Me.MESAJ, 2)
        Me.MESAJ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MESAJ.Location = New System.Drawing.Point(1, 1)
        Me.MESAJ.Margin = New System.Windows.Forms.Padding(0)
        Me.MESAJ.Name = "MESAJ"
        Me.MESAJ.Size = New System.Drawing.Size(648, 172)
        Me.MESAJ.TabIndex = 13
        '
        'TxtNotu
        '
        Me.PANEL.SetColumnSpan(Me.TxtNotu, 2)
        Me.TxtNotu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtNotu.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TxtNotu.Location = New System.Drawing.Point(2, 174)
        Me.TxtNotu.Margin = New System.Windows.Forms.Padding(1)
        Me.TxtNotu.Multiline = True
        Me.TxtNotu.Name = "TxtNotu"
        Me.TxtNotu.Size = New System.Drawing.Size(646, 112)
        Me.TxtNotu.TabIndex = 0
        '
        'EVET
        '
        Me.EVET.AllowHtmlString = True
        Me.EVET.Appearance.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.EVET.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EVET.Appearance.ForeColor = System.Drawing.Color.White
        Me.EVET.Appearance.Options.UseBackColor = True
        Me.EVET.Appearance.Options.UseFont = True
        Me.EVET.Appearance.Options.UseForeColor = True
        Me.EVET.Appearance.Options.UseTextOptions = True
        Me.EVET.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.EVET.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.EVET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EVET.Location = New System.Drawing.Point(2, 287)
        Me.EVET.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.EVET.Name = "EVET"
        Me.EVET.Size = New System.Drawing.Size(322, 60)
        Me.EVET.TabIndex = 14
        Me.EVET.Text = "EVET"
        '
        'HAYIR
        '
        Me.HAYIR.Appearance.BackColor = System.Drawing.Color.Crimson
        Me.HAYIR.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HAYIR.Appearance.ForeColor = System.Drawing.Color.White
        Me.HAYIR.Appearance.Options.UseBackColor = True
        Me.HAYIR.Appearance.Options.UseFont = True
        Me.HAYIR.Appearance.Options.UseForeColor = True
        Me.HAYIR.Appearance.Options.UseTextOptions = True
        Me.HAYIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.HAYIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HAYIR.Location = New System.Drawing.Point(325, 287)
        Me.HAYIR.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.HAYIR.Name = "HAYIR"
        Me.HAYIR.Size = New System.Drawing.Size(323, 60)
        Me.HAYIR.TabIndex = 15
        Me.HAYIR.Text = "HAYIR"
        '
        'SorMesajciFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(650, 349)
        Me.Controls.Add(Me.PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "SorMesajciFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "sormesajci"
        Me.PANEL.ResumeLayout(False)
        Me.PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
