<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BilgilendirFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BilgilendirFrm))
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.baslikLabel = New System.Windows.Forms.Label()
        Me.metinLabel = New DevExpress.XtraEditors.LabelControl()
        Me.KopyaText = New System.Windows.Forms.TextBox()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.KAPAT, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.baslikLabel, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.metinLabel, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.KopyaText, 0, 2)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 4
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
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
        Me.KAPAT.Image = My.Resources.Resources.kapatBeyaz32
        Me.KAPAT.Location = New System.Drawing.Point(0, 668)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(1023, 98)
        Me.KAPAT.TabIndex = 1
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'baslikLabel
        '
        Me.baslikLabel.AutoSize = True
        Me.baslikLabel.BackColor = System.Drawing.Color.Crimson
        Me.baslikLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikLabel.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.baslikLabel.ForeColor = System.Drawing.Color.White
        Me.baslikLabel.Location = New System.Drawing.Point(0, 0)
        Me.baslikLabel.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.baslikLabel.Name = "baslikLabel"
        Me.baslikLabel.Size = New System.Drawing.Size(1023, 49)
        Me.baslikLabel.TabIndex = 2
        Me.baslikLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'metinLabel
        '
        Me.metinLabel.AllowHtmlString = True
        Me.metinLabel.Appearance.BackColor = System.Drawing.Color.Black
        Me.metinLabel.Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.metinLabel.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.metinLabel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.metinLabel.Appearance.ForeColor = System.Drawing.Color.White
        Me.metinLabel.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.metinLabel.Appearance.Options.UseBackColor = True
        Me.metinLabel.Appearance.Options.UseBorderColor = True
        Me.metinLabel.Appearance.Options.UseFont = True
        Me.metinLabel.Appearance.Options.UseForeColor = True
        Me.metinLabel.Appearance.Options.UseImageAlign = True
        Me.metinLabel.Appearance.Options.UseTextOptions = True
        Me.metinLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.metinLabel.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.metinLabel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.metinLabel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.metinLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.metinLabel.Location = New System.Drawing.Point(0, 50)
        Me.metinLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.metinLabel.Name = "metinLabel"
        Me.metinLabel.Size = New System.Drawing.Size(1024, 595)
        Me.metinLabel.TabIndex = 12
        '
        'KopyaText
        '
        Me.KopyaText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.KopyaText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KopyaText.Location = New System.Drawing.Point(2, 649)
        Me.KopyaText.Margin = New System.Windows.Forms.Padding(2, 4, 2, 0)
        Me.KopyaText.Name = "KopyaText"
        Me.KopyaText.Size = New System.Drawing.Size(1020, 13)
        Me.KopyaText.TabIndex = 13
        Me.KopyaText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.Text = "TAHSILATLAR"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents KAPAT As System.Windows.Forms.Button
    Friend WithEvents baslikLabel As Label
    Friend WithEvents metinLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents KopyaText As System.Windows.Forms.TextBox

End Class
