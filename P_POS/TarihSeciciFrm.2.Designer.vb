<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TarihSeciciFrm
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
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.SECILEN_TARIH = New System.Windows.Forms.Button()
        Me.TUMU = New System.Windows.Forms.Button()
        Me.Baslangic = New DevExpress.XtraEditors.DateEdit()
        Me.Bitis = New DevExpress.XtraEditors.DateEdit()
        Me.kapatBtn = New System.Windows.Forms.Button()
        Me.klvy = New System.Windows.Forms.Button()
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.Baslangic.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Baslangic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bitis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bitis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 3
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ANA_PANEL.Controls.Add(Me.SECILEN_TARIH, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.TUMU, 1, 2)
        Me.ANA_PANEL.Controls.Add(Me.Baslangic, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.Bitis, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.kapatBtn, 2, 2)
        Me.ANA_PANEL.Controls.Add(Me.klvy, 2, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(3, 3)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.Padding = New System.Windows.Forms.Padding(3)
        Me.ANA_PANEL.RowCount = 3
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(321, 139)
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
        Me.SECILEN_TARIH.Location = New System.Drawing.Point(3, 79)
        Me.SECILEN_TARIH.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.SECILEN_TARIH.Name = "SECILEN_TARIH"
        Me.SECILEN_TARIH.Size = New System.Drawing.Size(156, 57)
        Me.SECILEN_TARIH.TabIndex = 0
        Me.SECILEN_TARIH.UseVisualStyleBackColor = False
        '
        'TUMU
        '
        Me.TUMU.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TUMU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUMU.FlatAppearance.BorderSize = 0
        Me.TUMU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TUMU.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TUMU.ForeColor = System.Drawing.Color.White
        Me.TUMU.Location = New System.Drawing.Point(160, 79)
        Me.TUMU.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.TUMU.Name = "TUMU"
        Me.TUMU.Size = New System.Drawing.Size(93, 57)
        Me.TUMU.TabIndex = 2
        Me.TUMU.UseVisualStyleBackColor = False
        '
        'Baslangic
        '
        Me.ANA_PANEL.SetColumnSpan(Me.Baslangic, 2)
        Me.Baslangic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Baslangic.EditValue = Nothing
        Me.Baslangic.Location = New System.Drawing.Point(4, 4)
        Me.Baslangic.Margin = New System.Windows.Forms.Padding(1)
        Me.Baslangic.Name = "Baslangic"
        Me.Baslangic.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Baslangic.Properties.Appearance.Options.UseFont = True
        Me.Baslangic.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Baslangic.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Baslangic.Size = New System.Drawing.Size(249, 36)
        Me.Baslangic.TabIndex = 3
        Me.Baslangic.Tag = "999"
        '
        'Bitis
        '
        Me.ANA_PANEL.SetColumnSpan(Me.Bitis, 2)
        Me.Bitis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Bitis.EditValue = Nothing
        Me.Bitis.Location = New System.Drawing.Point(4, 42)
        Me.Bitis.Margin = New System.Windows.Forms.Padding(1)
        Me.Bitis.Name = "Bitis"
        Me.Bitis.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Bitis.Properties.Appearance.Options.UseFont = True
        Me.Bitis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Bitis.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Bitis.Size = New System.Drawing.Size(249, 36)
        Me.Bitis.TabIndex = 4
        Me.Bitis.Tag = "999"
        '
        'kapatBtn
        '
        Me.kapatBtn.BackColor = System.Drawing.Color.Crimson
        Me.kapatBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kapatBtn.FlatAppearance.BorderSize = 0
        Me.kapatBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.kapatBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kapatBtn.ForeColor = System.Drawing.Color.White
        Me.kapatBtn.Image = My.Resources.Resources.frmKapat
        Me.kapatBtn.Location = New System.Drawing.Point(254, 79)
        Me.kapatBtn.Margin = New System.Windows.Forms.Padding(0)
        Me.kapatBtn.Name = "kapatBtn"
        Me.kapatBtn.Size = New System.Drawing.Size(64, 57)
        Me.kapatBtn.TabIndex = 6
        Me.kapatBtn.UseVisualStyleBackColor = False
        '
        'klvy
        '
        Me.klvy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klvy.FlatAppearance.BorderSize = 0
        Me.klvy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klvy.Image = My.Resources.Resources.keyboard
        Me.klvy.Location = New System.Drawing.Point(264, 13)
        Me.klvy.Margin = New System.Windows.Forms.Padding(10)
        Me.klvy.Name = "klvy"
        Me.ANA_PANEL.SetRowSpan(Me.klvy, 2)
        Me.klvy.Size = New System.Drawing.Size(44, 56)
        Me.klvy.TabIndex = 7
        Me.klvy.UseVisualStyleBackColor = True
        '
        'TarihSecici
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 145)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TarihSecici"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TarihSecici"
        Me.ANA_PANEL.ResumeLayout(False)
        CType(Me.Baslangic.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Baslangic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bitis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bitis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents klvy As System.Windows.Forms.Button
End Class
