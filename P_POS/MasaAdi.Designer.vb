<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasaAdi
    Inherits System.Windows.Forms.Form

    'Form x y yi geçersiz kılar. Bileşen listesini temizlemek için kullanılır.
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

    'Windows Form Tasarımcısı için gerekli
    Private components As System.ComponentModel.IContainer

    'NOT: Aşağıdaki yordam Windows Form Tasarımcısı için gereklidir.
    'Windows Form Tasarımcısı kullanılarak değiştirilebilir.  
    'Kod düzenleyiciyi kullanarak değiştirmeyin.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MasaAdi))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.AD = New DevExpress.XtraEditors.TextEdit()
        Me.MASA_ADINIDEGIS = New P_POS.MyBaslik()
        Me.klavye = New System.Windows.Forms.Button()
        Me.ISMI_DEGIS_MASAYI_AC = New System.Windows.Forms.Button()
        Me.SADECE_ISIM_DEGIS = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.AD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 4
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anapanel.Controls.Add(Me.AD, 0, 1)
        Me.anapanel.Controls.Add(Me.MASA_ADINIDEGIS, 0, 0)
        Me.anapanel.Controls.Add(Me.klavye, 0, 3)
        Me.anapanel.Controls.Add(Me.ISMI_DEGIS_MASAYI_AC, 1, 3)
        Me.anapanel.Controls.Add(Me.SADECE_ISIM_DEGIS, 2, 3)
        Me.anapanel.Controls.Add(Me.VAZGEC, 3, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.anapanel.Size = New System.Drawing.Size(440, 220)
        Me.anapanel.TabIndex = 5
        '
        'AD
        '
        Me.anapanel.SetColumnSpan(Me.AD, 4)
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Location = New System.Drawing.Point(1, 56)
        Me.AD.Margin = New System.Windows.Forms.Padding(1, 1, 2, 0)
        Me.AD.Name = "AD"
        Me.AD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.AD.Properties.Appearance.Options.UseFont = True
        Me.AD.Properties.Appearance.Options.UseForeColor = True
        Me.AD.Properties.Appearance.Options.UseTextOptions = True
        Me.AD.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.AD.Properties.Mask.BeepOnError = True
        Me.AD.Size = New System.Drawing.Size(437, 34)
        Me.AD.TabIndex = 0
        '
        'MASA_ADINIDEGIS
        '
        Me.anapanel.SetColumnSpan(Me.MASA_ADINIDEGIS, 3)
        Me.MASA_ADINIDEGIS.Name = "MASA_ADINIDEGIS"
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.Crimson
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = CType(resources.GetObject("klavye.Image"), System.Drawing.Image)
        Me.klavye.Location = New System.Drawing.Point(0, 116)
        Me.klavye.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(125, 103)
        Me.klavye.TabIndex = 18
        Me.klavye.TabStop = False
        Me.klavye.UseVisualStyleBackColor = False
        '
        'ISMI_DEGIS_MASAYI_AC
        '
        Me.ISMI_DEGIS_MASAYI_AC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.ISMI_DEGIS_MASAYI_AC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISMI_DEGIS_MASAYI_AC.FlatAppearance.BorderSize = 0
        Me.ISMI_DEGIS_MASAYI_AC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.ISMI_DEGIS_MASAYI_AC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ISMI_DEGIS_MASAYI_AC.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ISMI_DEGIS_MASAYI_AC.ForeColor = System.Drawing.Color.White
        Me.ISMI_DEGIS_MASAYI_AC.Image = Global.P_POS.My.Resources.Resources.ok
        Me.ISMI_DEGIS_MASAYI_AC.Location = New System.Drawing.Point(126, 116)
        Me.ISMI_DEGIS_MASAYI_AC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.ISMI_DEGIS_MASAYI_AC.Name = "ISMI_DEGIS_MASAYI_AC"
        Me.ISMI_DEGIS_MASAYI_AC.Size = New System.Drawing.Size(125, 103)
        Me.ISMI_DEGIS_MASAYI_AC.TabIndex = 14
        Me.ISMI_DEGIS_MASAYI_AC.TabStop = False
        Me.ISMI_DEGIS_MASAYI_AC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ISMI_DEGIS_MASAYI_AC.UseVisualStyleBackColor = False
        '
        'SADECE_ISIM_DEGIS
        '
        Me.SADECE_ISIM_DEGIS.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.anapanel.SetColumnSpan(Me.SADECE_ISIM_DEGIS, 2)
        Me.SADECE_ISIM_DEGIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SADECE_ISIM_DEGIS.FlatAppearance.BorderSize = 0
        Me.SADECE_ISIM_DEGIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SADECE_ISIM_DEGIS.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SADECE_ISIM_DEGIS.ForeColor = System.Drawing.Color.White
        Me.SADECE_ISIM_DEGIS.Image = Global.P_POS.My.Resources.Resources.change_user_24
        Me.SADECE_ISIM_DEGIS.Location = New System.Drawing.Point(252, 116)
        Me.SADECE_ISIM_DEGIS.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SADECE_ISIM_DEGIS.Name = "SADECE_ISIM_DEGIS"
        Me.SADECE_ISIM_DEGIS.Size = New System.Drawing.Size(187, 103)
        Me.SADECE_ISIM_DEGIS.TabIndex = 20
        Me.SADECE_ISIM_DEGIS.TabStop = False
        Me.SADECE_ISIM_DEGIS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SADECE_ISIM_DEGIS.UseVisualStyleBackColor = False
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(378, 1)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(61, 53)
        Me.VAZGEC.TabIndex = 19
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'MasaAdi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 220)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MasaAdi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SandalyeAdi"
        Me.anapanel.ResumeLayout(False)
        CType(Me.AD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents VAZGEC As Button
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents klavye As Button
    Friend WithEvents ISMI_DEGIS_MASAYI_AC As Button
    Friend WithEvents AD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MASA_ADINIDEGIS As MyBaslik
    Friend WithEvents SADECE_ISIM_DEGIS As Button
End Class
