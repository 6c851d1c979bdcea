<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BilgilendirFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BilgilendirFrm))
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.BASLIK_X = New System.Windows.Forms.Label()
        Me.METIN = New DevExpress.XtraEditors.LabelControl()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.KAPAT, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.BASLIK_X, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.METIN, 0, 1)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 3
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(1024, 767)
        Me.ANA_PANEL.TabIndex = 0
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.frmKapat
        Me.KAPAT.Location = New System.Drawing.Point(0, 668)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(1023, 98)
        Me.KAPAT.TabIndex = 1
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'BASLIK_X
        '
        Me.BASLIK_X.AutoSize = True
        Me.BASLIK_X.BackColor = System.Drawing.Color.Crimson
        Me.BASLIK_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK_X.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BASLIK_X.ForeColor = System.Drawing.Color.White
        Me.BASLIK_X.Location = New System.Drawing.Point(0, 0)
        Me.BASLIK_X.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.BASLIK_X.Name = "BASLIK_X"
        Me.BASLIK_X.Size = New System.Drawing.Size(1023, 49)
        Me.BASLIK_X.TabIndex = 2
        Me.BASLIK_X.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'METIN
        '
        Me.METIN.AllowHtmlString = True
        Me.METIN.Appearance.BackColor = System.Drawing.Color.Black
        Me.METIN.Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.METIN.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.METIN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.METIN.Appearance.ForeColor = System.Drawing.Color.White
        Me.METIN.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.METIN.Appearance.Options.UseBackColor = True
        Me.METIN.Appearance.Options.UseBorderColor = True
        Me.METIN.Appearance.Options.UseFont = True
        Me.METIN.Appearance.Options.UseForeColor = True
        Me.METIN.Appearance.Options.UseImageAlign = True
        Me.METIN.Appearance.Options.UseTextOptions = True
        Me.METIN.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.METIN.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.METIN.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.METIN.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.METIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.METIN.Location = New System.Drawing.Point(0, 50)
        Me.METIN.Margin = New System.Windows.Forms.Padding(0)
        Me.METIN.Name = "METIN"
        Me.METIN.Size = New System.Drawing.Size(1024, 617)
        Me.METIN.TabIndex = 12
        '
        'BilgilendirFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 767)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "BilgilendirFrm"
        Me.Opacity = 0.0R
        Me.Text = "TAHSILATLAR"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BASLIK_X As System.Windows.Forms.Label
    Friend WithEvents METIN As DevExpress.XtraEditors.LabelControl
End Class
