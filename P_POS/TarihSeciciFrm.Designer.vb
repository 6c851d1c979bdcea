<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TarihSeciciFrm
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
        Me.SECILEN_TARIH = New System.Windows.Forms.Button()
        Me.TUMU = New System.Windows.Forms.Button()
        Me.Baslangic = New DevExpress.XtraEditors.DateEdit()
        Me.Bitis = New DevExpress.XtraEditors.DateEdit()
        Me.klavye = New System.Windows.Forms.Button()
        Me.kapatBtn = New System.Windows.Forms.Button()
        Me.TARIH_SECINIZ = New P_POS.MyBaslik()
        Me.ANA_PANEL.SuspendLayout()
        DirectCast(Me.Baslangic.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Baslangic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Bitis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Bitis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 3
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ANA_PANEL.Controls.Add(Me.SECILEN_TARIH, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.TUMU, 1, 3)
        Me.ANA_PANEL.Controls.Add(Me.Baslangic, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.Bitis, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.klavye, 2, 1)
        Me.ANA_PANEL.Controls.Add(Me.kapatBtn, 2, 0)
        Me.ANA_PANEL.Controls.Add(Me.TARIH_SECINIZ, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(3, 3)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.Padding = New System.Windows.Forms.Padding(3)
        Me.ANA_PANEL.RowCount = 4
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(321, 194)
        Me.ANA_PANEL.TabIndex = 1
        '
        'SECILEN_TARIH
        '
        Me.SECILEN_TARIH.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.SECILEN_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SECILEN_TARIH.FlatAppearance.BorderSize = 0
        Me.SECILEN_TARIH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SECILEN_TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SECILEN_TARIH.ForeColor = System.Drawing.Color.White
        Me.SECILEN_TARIH.Location = New System.Drawing.Point(3, 134)
        Me.SECILEN_TARIH.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.SECILEN_TARIH.Name = "SECILEN_TARIH"
        Me.SECILEN_TARIH.Size = New System.Drawing.Size(156, 57)
        Me.SECILEN_TARIH.TabIndex = 0
        Me.SECILEN_TARIH.UseVisualStyleBackColor = False
        '
        'TUMU
        '
        Me.TUMU.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ANA_PANEL.SetColumnSpan(Me.TUMU, 2)
        Me.TUMU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUMU.FlatAppearance.BorderSize = 0
        Me.TUMU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TUMU.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TUMU.ForeColor = System.Drawing.Color.White
        Me.TUMU.Location = New System.Drawing.Point(160, 134)
        Me.TUMU.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.TUMU.Name = "TUMU"
        Me.TUMU.Size = New System.Drawing.Size(157, 57)
        Me.TUMU.TabIndex = 2
        Me.TUMU.UseVisualStyleBackColor = False
        '
        'Baslangic
        '
        Me.ANA_PANEL.SetColumnSpan(Me.Baslangic, 2)
        Me.Baslangic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Baslangic.EditValue = Nothing
        Me.Baslangic.Location = New System.Drawing.Point(4, 59)
        Me.Baslangic.Margin = New System.Windows.Forms.Padding(1)
        Me.Baslangic.Name = "Baslangic"
        Me.Baslangic.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Baslangic.Properties.Appearance.Options.UseFont = True
        Me.Baslangic.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Baslangic.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[True]
        Me.Baslangic.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Baslangic.Properties.DisplayFormat.FormatString = "g"
        Me.Baslangic.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.Baslangic.Properties.Mask.BeepOnError = True
        Me.Baslangic.Properties.Mask.EditMask = "g"
        Me.Baslangic.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.Baslangic.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.Baslangic.Size = New System.Drawing.Size(249, 36)
        Me.Baslangic.TabIndex = 3
        Me.Baslangic.Tag = "999"
        '
        'Bitis
        '
        Me.ANA_PANEL.SetColumnSpan(Me.Bitis, 2)
        Me.Bitis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Bitis.EditValue = Nothing
        Me.Bitis.Location = New System.Drawing.Point(4, 97)
        Me.Bitis.Margin = New System.Windows.Forms.Padding(1)
        Me.Bitis.Name = "Bitis"
        Me.Bitis.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Bitis.Properties.Appearance.Options.UseFont = True
        Me.Bitis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Bitis.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[True]
        Me.Bitis.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Bitis.Properties.DisplayFormat.FormatString = "g"
        Me.Bitis.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.Bitis.Properties.Mask.BeepOnError = True
        Me.Bitis.Properties.Mask.EditMask = "g"
        Me.Bitis.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.Bitis.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.Bitis.Size = New System.Drawing.Size(249, 36)
        Me.Bitis.TabIndex = 4
        Me.Bitis.Tag = "999"
        '
        'klavye
        '
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = My.Resources.Resources.keyboard
        Me.klavye.Location = New System.Drawing.Point(264, 68)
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
        Me.TARIH_SECINIZ.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.SetColumnSpan(Me.TARIH_SECINIZ, 2)
        Me.TARIH_SECINIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TARIH_SECINIZ.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.TARIH_SECINIZ.ForeColor = System.Drawing.Color.Crimson
        Me.TARIH_SECINIZ.Location = New System.Drawing.Point(3, 3)
        Me.TARIH_SECINIZ.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TARIH_SECINIZ.Name = "TARIH_SECINIZ"
        Me.TARIH_SECINIZ.Size = New System.Drawing.Size(251, 54)
        Me.TARIH_SECINIZ.TabIndex = 8
        Me.TARIH_SECINIZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TarihSeciciFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(327, 200)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TarihSeciciFrm"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TarihSecici"
        Me.ANA_PANEL.ResumeLayout(False)
        DirectCast(Me.Baslangic.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Baslangic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Bitis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Bitis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents SECILEN_TARIH As Button
    Friend WithEvents TUMU As Button
    Friend WithEvents Baslangic As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Bitis As DevExpress.XtraEditors.DateEdit
    Friend WithEvents kapatBtn As Button
    Friend WithEvents klavye As Button
    Friend WithEvents TARIH_SECINIZ As MyBaslik
End Class
