<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Buttons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Buttons))
        Me.PANEL_ANA = New MyTableLayoutPanel()
        Me.TahsilatIcinSecBtn = New System.Windows.Forms.Button()
        Me.BaslikPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.MENU = New MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.KLAVYE = New System.Windows.Forms.Button()
        Me.MasayiKitle = New System.Windows.Forms.Button()
        Me.MALI_ADISYON = New System.Windows.Forms.Button()
        Me.DIZAYN_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.BIRLESTIR = New System.Windows.Forms.Button()
        Me.MUTFAK_NOT = New System.Windows.Forms.Button()
        Me.LokasyonSecimi = New System.Windows.Forms.Button()
        Me.SON_FISI_TEKRAR_YAZ = New System.Windows.Forms.Button()
        Me.PANEL_ANA.SuspendLayout()
        Me.BaslikPanel.SuspendLayout()
        Me.DIZAYN_MENU.SuspendLayout()
        Me.SuspendLayout()
        '
        'PANEL_ANA
        '
        Me.PANEL_ANA.BackColor = System.Drawing.Color.White
        Me.PANEL_ANA.ColumnCount = 2
        Me.PANEL_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL_ANA.Controls.Add(Me.TahsilatIcinSecBtn, 0, 4)
        Me.PANEL_ANA.Controls.Add(Me.BaslikPanel, 0, 0)
        Me.PANEL_ANA.Controls.Add(Me.KLAVYE, 0, 3)
        Me.PANEL_ANA.Controls.Add(Me.MALI_ADISYON, 1, 1)
        Me.PANEL_ANA.Controls.Add(Me.BIRLESTIR, 0, 1)
        Me.PANEL_ANA.Controls.Add(Me.MUTFAK_NOT, 1, 2)
        Me.PANEL_ANA.Controls.Add(Me.LokasyonSecimi, 0, 2)
        Me.PANEL_ANA.Controls.Add(Me.MasayiKitle, 1, 4)
        Me.PANEL_ANA.Controls.Add(Me.SON_FISI_TEKRAR_YAZ, 1, 3)
        Me.PANEL_ANA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_ANA.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_ANA.Name = "PANEL_ANA"
        Me.PANEL_ANA.RowCount = 5
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.99813!))
        Me.PANEL_ANA.Size = New System.Drawing.Size(350, 400)
        Me.PANEL_ANA.TabIndex = 0
        '
        'TahsilatIcinSecBtn
        '
        Me.TahsilatIcinSecBtn.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TahsilatIcinSecBtn.BackgroundImage = CType(resources.GetObject("TahsilatIcinSecBtn.BackgroundImage"), System.Drawing.Image)
        Me.TahsilatIcinSecBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TahsilatIcinSecBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TahsilatIcinSecBtn.FlatAppearance.BorderSize = 0
        Me.TahsilatIcinSecBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TahsilatIcinSecBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TahsilatIcinSecBtn.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TahsilatIcinSecBtn.Image = CType(resources.GetObject("TahsilatIcinSecBtn.Image"), System.Drawing.Image)
        Me.TahsilatIcinSecBtn.Location = New System.Drawing.Point(1, 313)
        Me.TahsilatIcinSecBtn.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.TahsilatIcinSecBtn.Name = "TahsilatIcinSecBtn"
        Me.TahsilatIcinSecBtn.Size = New System.Drawing.Size(173, 86)
        Me.TahsilatIcinSecBtn.TabIndex = 24
        Me.TahsilatIcinSecBtn.TabStop = False
        Me.TahsilatIcinSecBtn.Text = "Parcala"
        Me.TahsilatIcinSecBtn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TahsilatIcinSecBtn.UseVisualStyleBackColor = False
        '
        'BaslikPanel
        '
        Me.BaslikPanel.ColumnCount = 2
        Me.PANEL_ANA.SetColumnSpan(Me.BaslikPanel, 2)
        Me.BaslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BaslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BaslikPanel.Controls.Add(Me.MENU, 0, 0)
        Me.BaslikPanel.Controls.Add(Me.KAPAT, 1, 0)
        Me.BaslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.BaslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.BaslikPanel.Name = "BaslikPanel"
        Me.BaslikPanel.RowCount = 1
        Me.BaslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BaslikPanel.Size = New System.Drawing.Size(350, 55)
        Me.BaslikPanel.TabIndex = 20
        '
        'MENU
        '
        Me.MENU.BackColor = System.Drawing.Color.White
        Me.MENU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MENU.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.MENU.ForeColor = System.Drawing.Color.Crimson
        Me.MENU.Location = New System.Drawing.Point(0, 0)
        Me.MENU.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MENU.Name = "MENU"
        Me.MENU.Size = New System.Drawing.Size(290, 54)
        Me.MENU.TabIndex = 0
        Me.MENU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(290, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(60, 55)
        Me.KAPAT.TabIndex = 9
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'KLAVYE
        '
        Me.KLAVYE.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KLAVYE.BackgroundImage = CType(resources.GetObject("KLAVYE.BackgroundImage"), System.Drawing.Image)
        Me.KLAVYE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.KLAVYE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KLAVYE.FlatAppearance.BorderSize = 0
        Me.KLAVYE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KLAVYE.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KLAVYE.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.KLAVYE.Image = CType(resources.GetObject("KLAVYE.Image"), System.Drawing.Image)
        Me.KLAVYE.Location = New System.Drawing.Point(1, 227)
        Me.KLAVYE.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KLAVYE.Name = "KLAVYE"
        Me.KLAVYE.Size = New System.Drawing.Size(173, 85)
        Me.KLAVYE.TabIndex = 22
        Me.KLAVYE.TabStop = False
        Me.KLAVYE.Text = "Klavye"
        Me.KLAVYE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.KLAVYE.UseVisualStyleBackColor = False
        '
        'MasayiKitle
        '
        Me.MasayiKitle.BackColor = System.Drawing.Color.Crimson
        Me.MasayiKitle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MasayiKitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MasayiKitle.FlatAppearance.BorderSize = 0
        Me.MasayiKitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MasayiKitle.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MasayiKitle.ForeColor = System.Drawing.Color.White
        Me.MasayiKitle.Image = Global.P_POS.My.Resources.Resources.lock
        Me.MasayiKitle.Location = New System.Drawing.Point(176, 313)
        Me.MasayiKitle.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.MasayiKitle.Name = "MasayiKitle"
        Me.MasayiKitle.Size = New System.Drawing.Size(173, 86)
        Me.MasayiKitle.TabIndex = 23
        Me.MasayiKitle.TabStop = False
        Me.MasayiKitle.Text = "Masayi isleme kapat"
        Me.MasayiKitle.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MasayiKitle.UseVisualStyleBackColor = False
        '
        'MALI_ADISYON
        '
        Me.MALI_ADISYON.BackColor = System.Drawing.Color.CornflowerBlue
        Me.MALI_ADISYON.BackgroundImage = Global.P_POS.My.Resources.Resources.circle_32
        Me.MALI_ADISYON.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MALI_ADISYON.ContextMenuStrip = Me.DIZAYN_MENU
        Me.MALI_ADISYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MALI_ADISYON.FlatAppearance.BorderSize = 0
        Me.MALI_ADISYON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MALI_ADISYON.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MALI_ADISYON.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.MALI_ADISYON.Image = Global.P_POS.My.Resources.Resources.adisyonCB
        Me.MALI_ADISYON.Location = New System.Drawing.Point(176, 55)
        Me.MALI_ADISYON.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.MALI_ADISYON.Name = "MALI_ADISYON"
        Me.MALI_ADISYON.Size = New System.Drawing.Size(173, 85)
        Me.MALI_ADISYON.TabIndex = 10
        Me.MALI_ADISYON.TabStop = False
        Me.MALI_ADISYON.Tag = "0"
        Me.MALI_ADISYON.Text = "MaliAdisyon"
        Me.MALI_ADISYON.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MALI_ADISYON.UseVisualStyleBackColor = False
        '
        'DIZAYN_MENU
        '
        Me.DIZAYN_MENU.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.DIZAYN_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DIZAYN_MENU.Name = "DIZAYN_MENU"
        Me.DIZAYN_MENU.Size = New System.Drawing.Size(154, 38)
        '
        'DIZAYN
        '
        Me.DIZAYN.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Size = New System.Drawing.Size(153, 34)
        Me.DIZAYN.Text = "DIZAYN"
        '
        'BIRLESTIR
        '
        Me.BIRLESTIR.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BIRLESTIR.BackgroundImage = CType(resources.GetObject("BIRLESTIR.BackgroundImage"), System.Drawing.Image)
        Me.BIRLESTIR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BIRLESTIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BIRLESTIR.FlatAppearance.BorderSize = 0
        Me.BIRLESTIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BIRLESTIR.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BIRLESTIR.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.BIRLESTIR.Image = CType(resources.GetObject("BIRLESTIR.Image"), System.Drawing.Image)
        Me.BIRLESTIR.Location = New System.Drawing.Point(1, 55)
        Me.BIRLESTIR.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BIRLESTIR.Name = "BIRLESTIR"
        Me.BIRLESTIR.Size = New System.Drawing.Size(173, 85)
        Me.BIRLESTIR.TabIndex = 17
        Me.BIRLESTIR.TabStop = False
        Me.BIRLESTIR.Text = "Birleştirr"
        Me.BIRLESTIR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BIRLESTIR.UseVisualStyleBackColor = False
        '
        'MUTFAK_NOT
        '
        Me.MUTFAK_NOT.BackColor = System.Drawing.Color.CornflowerBlue
        Me.MUTFAK_NOT.BackgroundImage = Global.P_POS.My.Resources.Resources.circle_32
        Me.MUTFAK_NOT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MUTFAK_NOT.ContextMenuStrip = Me.DIZAYN_MENU
        Me.MUTFAK_NOT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MUTFAK_NOT.FlatAppearance.BorderSize = 0
        Me.MUTFAK_NOT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MUTFAK_NOT.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MUTFAK_NOT.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.MUTFAK_NOT.Image = Global.P_POS.My.Resources.Resources.adisyonCB
        Me.MUTFAK_NOT.Location = New System.Drawing.Point(176, 141)
        Me.MUTFAK_NOT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.MUTFAK_NOT.Name = "MUTFAK_NOT"
        Me.MUTFAK_NOT.Size = New System.Drawing.Size(173, 85)
        Me.MUTFAK_NOT.TabIndex = 11
        Me.MUTFAK_NOT.TabStop = False
        Me.MUTFAK_NOT.Tag = "0"
        Me.MUTFAK_NOT.Text = "MuffagaNot"
        Me.MUTFAK_NOT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MUTFAK_NOT.UseVisualStyleBackColor = False
        '
        'LokasyonSecimi
        '
        Me.LokasyonSecimi.BackColor = System.Drawing.Color.CornflowerBlue
        Me.LokasyonSecimi.BackgroundImage = CType(resources.GetObject("LokasyonSecimi.BackgroundImage"), System.Drawing.Image)
        Me.LokasyonSecimi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LokasyonSecimi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LokasyonSecimi.FlatAppearance.BorderSize = 0
        Me.LokasyonSecimi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LokasyonSecimi.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LokasyonSecimi.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LokasyonSecimi.Image = CType(resources.GetObject("LokasyonSecimi.Image"), System.Drawing.Image)
        Me.LokasyonSecimi.Location = New System.Drawing.Point(1, 141)
        Me.LokasyonSecimi.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.LokasyonSecimi.Name = "LokasyonSecimi"
        Me.LokasyonSecimi.Size = New System.Drawing.Size(173, 85)
        Me.LokasyonSecimi.TabIndex = 21
        Me.LokasyonSecimi.TabStop = False
        Me.LokasyonSecimi.Text = "Lokasyon sec"
        Me.LokasyonSecimi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LokasyonSecimi.UseVisualStyleBackColor = False
        '
        'SON_FISI_TEKRAR_YAZ
        '
        Me.SON_FISI_TEKRAR_YAZ.BackColor = System.Drawing.Color.CornflowerBlue
        Me.SON_FISI_TEKRAR_YAZ.BackgroundImage = Global.P_POS.My.Resources.Resources.circle_32
        Me.SON_FISI_TEKRAR_YAZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SON_FISI_TEKRAR_YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_FISI_TEKRAR_YAZ.FlatAppearance.BorderSize = 0
        Me.SON_FISI_TEKRAR_YAZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SON_FISI_TEKRAR_YAZ.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SON_FISI_TEKRAR_YAZ.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.SON_FISI_TEKRAR_YAZ.Image = Global.P_POS.My.Resources.Resources.adisyonCB
        Me.SON_FISI_TEKRAR_YAZ.Location = New System.Drawing.Point(176, 227)
        Me.SON_FISI_TEKRAR_YAZ.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SON_FISI_TEKRAR_YAZ.Name = "SON_FISI_TEKRAR_YAZ"
        Me.SON_FISI_TEKRAR_YAZ.Size = New System.Drawing.Size(173, 85)
        Me.SON_FISI_TEKRAR_YAZ.TabIndex = 25
        Me.SON_FISI_TEKRAR_YAZ.TabStop = False
        Me.SON_FISI_TEKRAR_YAZ.Tag = "0"
        Me.SON_FISI_TEKRAR_YAZ.Text = "Son fisi tekrar yaz"
        Me.SON_FISI_TEKRAR_YAZ.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SON_FISI_TEKRAR_YAZ.UseVisualStyleBackColor = False
        '
        'Buttons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 400)
        Me.Controls.Add(Me.PANEL_ANA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Buttons"
        Me.Text = "Buttons"
        Me.PANEL_ANA.ResumeLayout(False)
        Me.BaslikPanel.ResumeLayout(False)
        Me.DIZAYN_MENU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
