<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RaporTarihSecici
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
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.baslangicTarihi = New DevExpress.XtraEditors.DateEdit()
        Me.bitisTarihi = New DevExpress.XtraEditors.DateEdit()
        Me.klavye = New System.Windows.Forms.Button()
        Me.kapatBtn = New System.Windows.Forms.Button()
        Me.TARIH_SECINIZ = New P_POS.MyBaslik()
        Me.RAPORLA = New System.Windows.Forms.Button()
        Me.KISA = New System.Windows.Forms.RadioButton()
        Me.UZUN = New System.Windows.Forms.RadioButton()
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.baslangicTarihi.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.baslangicTarihi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bitisTarihi.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bitisTarihi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 3
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ANA_PANEL.Controls.Add(Me.baslangicTarihi, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.bitisTarihi, 0, 4)
        Me.ANA_PANEL.Controls.Add(Me.klavye, 2, 3)
        Me.ANA_PANEL.Controls.Add(Me.kapatBtn, 2, 0)
        Me.ANA_PANEL.Controls.Add(Me.TARIH_SECINIZ, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.RAPORLA, 0, 5)
        Me.ANA_PANEL.Controls.Add(Me.KISA, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.UZUN, 0, 2)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(3, 3)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.Padding = New System.Windows.Forms.Padding(3)
        Me.ANA_PANEL.RowCount = 6
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(321, 254)
        Me.ANA_PANEL.TabIndex = 1
        '
        'baslangicTarihi
        '
        Me.ANA_PANEL.SetColumnSpan(Me.baslangicTarihi, 2)
        Me.baslangicTarihi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslangicTarihi.EditValue = Nothing
        Me.baslangicTarihi.Location = New System.Drawing.Point(4, 119)
        Me.baslangicTarihi.Margin = New System.Windows.Forms.Padding(1)
        Me.baslangicTarihi.Name = "baslangicTarihi"
        Me.baslangicTarihi.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.baslangicTarihi.Properties.Appearance.Options.UseFont = True
        Me.baslangicTarihi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.baslangicTarihi.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.baslangicTarihi.Properties.DisplayFormat.FormatString = "g"
        Me.baslangicTarihi.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.baslangicTarihi.Properties.EditFormat.FormatString = "g"
        Me.baslangicTarihi.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.baslangicTarihi.Properties.Mask.EditMask = "g"
        Me.baslangicTarihi.Size = New System.Drawing.Size(249, 36)
        Me.baslangicTarihi.TabIndex = 3
        Me.baslangicTarihi.Tag = "999"
        '
        'bitisTarihi
        '
        Me.ANA_PANEL.SetColumnSpan(Me.bitisTarihi, 2)
        Me.bitisTarihi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bitisTarihi.EditValue = Nothing
        Me.bitisTarihi.Location = New System.Drawing.Point(4, 157)
        Me.bitisTarihi.Margin = New System.Windows.Forms.Padding(1)
        Me.bitisTarihi.Name = "bitisTarihi"
        Me.bitisTarihi.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bitisTarihi.Properties.Appearance.Options.UseFont = True
        Me.bitisTarihi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.bitisTarihi.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.bitisTarihi.Properties.DisplayFormat.FormatString = "g"
        Me.bitisTarihi.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.bitisTarihi.Properties.EditFormat.FormatString = "g"
        Me.bitisTarihi.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.bitisTarihi.Properties.Mask.EditMask = "g"
        Me.bitisTarihi.Size = New System.Drawing.Size(249, 36)
        Me.bitisTarihi.TabIndex = 4
        Me.bitisTarihi.Tag = "999"
        '
        'klavye
        '
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = My.Resources.Resources.keyboard
        Me.klavye.Location = New System.Drawing.Point(264, 128)
        Me.klavye.Margin = New System.Windows.Forms.Padding(10)
        Me.klavye.Name = "klavye"
        Me.ANA_PANEL.SetRowSpan(Me.klavye, 2)
        Me.klavye.Size = New System.Drawing.Size(44, 56)
        Me.klavye.TabIndex = 7
        Me.klavye.UseVisualStyleBackColor = True
        '
        'kapatBtn
        '
        Me.kapatBtn.BackColor = System.Drawing.Color.White
        Me.kapatBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kapatBtn.FlatAppearance.BorderSize = 0
        Me.kapatBtn.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.kapatBtn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.kapatBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.kapatBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kapatBtn.ForeColor = System.Drawing.Color.White
        Me.kapatBtn.Image = My.Resources.Resources.kapat
        Me.kapatBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.kapatBtn.Location = New System.Drawing.Point(254, 3)
        Me.kapatBtn.Margin = New System.Windows.Forms.Padding(0)
        Me.kapatBtn.Name = "kapatBtn"
        Me.kapatBtn.Size = New System.Drawing.Size(64, 55)
        Me.kapatBtn.TabIndex = 6
        Me.kapatBtn.UseVisualStyleBackColor = False
        '
        'TARIH_SECINIZ
        '
        Me.ANA_PANEL.SetColumnSpan(Me.TARIH_SECINIZ, 2)
        Me.TARIH_SECINIZ.Name = "TARIH_SECINIZ"
        '
        'RAPORLA
        '
        Me.RAPORLA.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ANA_PANEL.SetColumnSpan(Me.RAPORLA, 3)
        Me.RAPORLA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RAPORLA.FlatAppearance.BorderSize = 0
        Me.RAPORLA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RAPORLA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RAPORLA.ForeColor = System.Drawing.Color.White
        Me.RAPORLA.Location = New System.Drawing.Point(3, 199)
        Me.RAPORLA.Margin = New System.Windows.Forms.Padding(0, 5, 1, 0)
        Me.RAPORLA.Name = "RAPORLA"
        Me.RAPORLA.Size = New System.Drawing.Size(314, 52)
        Me.RAPORLA.TabIndex = 2
        Me.RAPORLA.UseVisualStyleBackColor = False
        '
        'KISA
        '
        Me.KISA.AutoSize = True
        Me.KISA.Checked = True
        Me.ANA_PANEL.SetColumnSpan(Me.KISA, 3)
        Me.KISA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KISA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KISA.Location = New System.Drawing.Point(6, 61)
        Me.KISA.Name = "KISA"
        Me.KISA.Size = New System.Drawing.Size(309, 24)
        Me.KISA.TabIndex = 9
        Me.KISA.TabStop = True
        Me.KISA.Text = "KISA"
        Me.KISA.UseVisualStyleBackColor = True
        '
        'UZUN
        '
        Me.UZUN.AutoSize = True
        Me.ANA_PANEL.SetColumnSpan(Me.UZUN, 3)
        Me.UZUN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UZUN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.UZUN.Location = New System.Drawing.Point(6, 91)
        Me.UZUN.Name = "UZUN"
        Me.UZUN.Size = New System.Drawing.Size(309, 24)
        Me.UZUN.TabIndex = 10
        Me.UZUN.TabStop = True
        Me.UZUN.Text = "UZUN"
        Me.UZUN.UseVisualStyleBackColor = True
        '
        'RaporTarihSecici
        '
        Me.BackColor = System.Drawing.Color.White
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RaporTarihSecici"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        CType(Me.baslangicTarihi.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.baslangicTarihi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bitisTarihi.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bitisTarihi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents RAPORLA As System.Windows.Forms.Button
    Friend WithEvents baslangicTarihi As DevExpress.XtraEditors.DateEdit
    Friend WithEvents bitisTarihi As DevExpress.XtraEditors.DateEdit
    Friend WithEvents kapatBtn As System.Windows.Forms.Button
    Friend WithEvents klavye As System.Windows.Forms.Button
    Friend WithEvents TARIH_SECINIZ As MyBaslik
    Friend WithEvents KISA As System.Windows.Forms.RadioButton
    Friend WithEvents UZUN As System.Windows.Forms.RadioButton
End Class
