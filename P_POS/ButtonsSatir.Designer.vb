<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ButtonsSatir
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ButtonsSatir))
        Me.DIZAYN_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.TahsilatIcinSecBtn = New System.Windows.Forms.Button()
        Me.PAKET = New System.Windows.Forms.Button()
        Me.BaslikPanel = New P_POS.MyTableLayoutPanel()
        Me.MENU = New P_POS.MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.FK_PERSONEL = New System.Windows.Forms.Button()
        Me.GARSON_SATIR_IPTAL = New System.Windows.Forms.Button()
        Me.adEtiketi = New System.Windows.Forms.Button()
        Me.PNL_DEGISIM = New P_POS.MyTableLayoutPanel()
        Me.ISTIHBARAT = New System.Windows.Forms.Button()
        Me.FK_DEGISIM_FISI = New System.Windows.Forms.Button()
        Me.DIZAYN_MENU.SuspendLayout()
        Me.anaPanel.SuspendLayout()
        Me.BaslikPanel.SuspendLayout()
        Me.PNL_DEGISIM.SuspendLayout()
        Me.SuspendLayout()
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
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 2
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anaPanel.Controls.Add(Me.TahsilatIcinSecBtn, 0, 3)
        Me.anaPanel.Controls.Add(Me.PAKET, 0, 2)
        Me.anaPanel.Controls.Add(Me.BaslikPanel, 0, 0)
        Me.anaPanel.Controls.Add(Me.FK_PERSONEL, 0, 1)
        Me.anaPanel.Controls.Add(Me.GARSON_SATIR_IPTAL, 1, 2)
        Me.anaPanel.Controls.Add(Me.adEtiketi, 1, 3)
        Me.anaPanel.Controls.Add(Me.PNL_DEGISIM, 1, 1)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 4
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anaPanel.Size = New System.Drawing.Size(350, 400)
        Me.anaPanel.TabIndex = 1
        '
        'TahsilatIcinSecBtn
        '
        Me.TahsilatIcinSecBtn.BackColor = System.Drawing.Color.MediumPurple
        Me.TahsilatIcinSecBtn.BackgroundImage = CType(resources.GetObject("TahsilatIcinSecBtn.BackgroundImage"), System.Drawing.Image)
        Me.TahsilatIcinSecBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TahsilatIcinSecBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TahsilatIcinSecBtn.FlatAppearance.BorderSize = 0
        Me.TahsilatIcinSecBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TahsilatIcinSecBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TahsilatIcinSecBtn.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TahsilatIcinSecBtn.Image = CType(resources.GetObject("TahsilatIcinSecBtn.Image"), System.Drawing.Image)
        Me.TahsilatIcinSecBtn.Location = New System.Drawing.Point(1, 285)
        Me.TahsilatIcinSecBtn.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.TahsilatIcinSecBtn.Name = "TahsilatIcinSecBtn"
        Me.TahsilatIcinSecBtn.Size = New System.Drawing.Size(173, 114)
        Me.TahsilatIcinSecBtn.TabIndex = 25
        Me.TahsilatIcinSecBtn.TabStop = False
        Me.TahsilatIcinSecBtn.Text = "Parcala"
        Me.TahsilatIcinSecBtn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TahsilatIcinSecBtn.UseVisualStyleBackColor = False
        '
        'PAKET
        '
        Me.PAKET.BackColor = System.Drawing.Color.MediumPurple
        Me.PAKET.BackgroundImage = CType(resources.GetObject("PAKET.BackgroundImage"), System.Drawing.Image)
        Me.PAKET.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PAKET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKET.FlatAppearance.BorderSize = 0
        Me.PAKET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAKET.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PAKET.ForeColor = System.Drawing.Color.White
        Me.PAKET.Image = CType(resources.GetObject("PAKET.Image"), System.Drawing.Image)
        Me.PAKET.Location = New System.Drawing.Point(1, 170)
        Me.PAKET.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.PAKET.Name = "PAKET"
        Me.PAKET.Size = New System.Drawing.Size(173, 114)
        Me.PAKET.TabIndex = 22
        Me.PAKET.TabStop = False
        Me.PAKET.Text = "paket"
        Me.PAKET.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PAKET.UseVisualStyleBackColor = False
        '
        'BaslikPanel
        '
        Me.BaslikPanel.ColumnCount = 2
        Me.anaPanel.SetColumnSpan(Me.BaslikPanel, 2)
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
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(290, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(60, 55)
        Me.KAPAT.TabIndex = 9
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'FK_PERSONEL
        '
        Me.FK_PERSONEL.BackColor = System.Drawing.Color.MediumPurple
        Me.FK_PERSONEL.BackgroundImage = CType(resources.GetObject("FK_PERSONEL.BackgroundImage"), System.Drawing.Image)
        Me.FK_PERSONEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.FK_PERSONEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_PERSONEL.FlatAppearance.BorderSize = 0
        Me.FK_PERSONEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_PERSONEL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_PERSONEL.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FK_PERSONEL.Image = CType(resources.GetObject("FK_PERSONEL.Image"), System.Drawing.Image)
        Me.FK_PERSONEL.Location = New System.Drawing.Point(1, 55)
        Me.FK_PERSONEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.FK_PERSONEL.Name = "FK_PERSONEL"
        Me.FK_PERSONEL.Size = New System.Drawing.Size(173, 114)
        Me.FK_PERSONEL.TabIndex = 21
        Me.FK_PERSONEL.TabStop = False
        Me.FK_PERSONEL.Text = "personel"
        Me.FK_PERSONEL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FK_PERSONEL.UseVisualStyleBackColor = False
        '
        'GARSON_SATIR_IPTAL
        '
        Me.GARSON_SATIR_IPTAL.BackColor = System.Drawing.Color.MediumPurple
        Me.GARSON_SATIR_IPTAL.BackgroundImage = CType(resources.GetObject("GARSON_SATIR_IPTAL.BackgroundImage"), System.Drawing.Image)
        Me.GARSON_SATIR_IPTAL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GARSON_SATIR_IPTAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSON_SATIR_IPTAL.FlatAppearance.BorderSize = 0
        Me.GARSON_SATIR_IPTAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GARSON_SATIR_IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GARSON_SATIR_IPTAL.ForeColor = System.Drawing.Color.White
        Me.GARSON_SATIR_IPTAL.Image = CType(resources.GetObject("GARSON_SATIR_IPTAL.Image"), System.Drawing.Image)
        Me.GARSON_SATIR_IPTAL.Location = New System.Drawing.Point(176, 170)
        Me.GARSON_SATIR_IPTAL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GARSON_SATIR_IPTAL.Name = "GARSON_SATIR_IPTAL"
        Me.GARSON_SATIR_IPTAL.Size = New System.Drawing.Size(173, 114)
        Me.GARSON_SATIR_IPTAL.TabIndex = 24
        Me.GARSON_SATIR_IPTAL.TabStop = False
        Me.GARSON_SATIR_IPTAL.Text = "Garson istegi iptal"
        Me.GARSON_SATIR_IPTAL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GARSON_SATIR_IPTAL.UseVisualStyleBackColor = False
        '
        'adEtiketi
        '
        Me.adEtiketi.BackColor = System.Drawing.Color.MediumPurple
        Me.adEtiketi.BackgroundImage = CType(resources.GetObject("adEtiketi.BackgroundImage"), System.Drawing.Image)
        Me.adEtiketi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.adEtiketi.ContextMenuStrip = Me.DIZAYN_MENU
        Me.adEtiketi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adEtiketi.FlatAppearance.BorderSize = 0
        Me.adEtiketi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.adEtiketi.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.adEtiketi.ForeColor = System.Drawing.Color.White
        Me.adEtiketi.Image = CType(resources.GetObject("adEtiketi.Image"), System.Drawing.Image)
        Me.adEtiketi.Location = New System.Drawing.Point(176, 285)
        Me.adEtiketi.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.adEtiketi.Name = "adEtiketi"
        Me.adEtiketi.Size = New System.Drawing.Size(173, 114)
        Me.adEtiketi.TabIndex = 26
        Me.adEtiketi.TabStop = False
        Me.adEtiketi.Text = "Adetiketi"
        Me.adEtiketi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.adEtiketi.UseVisualStyleBackColor = False
        '
        'PNL_DEGISIM
        '
        Me.PNL_DEGISIM.ColumnCount = 2
        Me.PNL_DEGISIM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PNL_DEGISIM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PNL_DEGISIM.Controls.Add(Me.ISTIHBARAT, 1, 0)
        Me.PNL_DEGISIM.Controls.Add(Me.FK_DEGISIM_FISI, 0, 0)
        Me.PNL_DEGISIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_DEGISIM.Location = New System.Drawing.Point(175, 55)
        Me.PNL_DEGISIM.Margin = New System.Windows.Forms.Padding(0)
        Me.PNL_DEGISIM.Name = "PNL_DEGISIM"
        Me.PNL_DEGISIM.RowCount = 1
        Me.PNL_DEGISIM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PNL_DEGISIM.Size = New System.Drawing.Size(175, 115)
        Me.PNL_DEGISIM.TabIndex = 27
        '
        'ISTIHBARAT
        '
        Me.ISTIHBARAT.BackColor = System.Drawing.Color.MediumPurple
        Me.ISTIHBARAT.BackgroundImage = CType(resources.GetObject("ISTIHBARAT.BackgroundImage"), System.Drawing.Image)
        Me.ISTIHBARAT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ISTIHBARAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISTIHBARAT.FlatAppearance.BorderSize = 0
        Me.ISTIHBARAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ISTIHBARAT.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ISTIHBARAT.ForeColor = System.Drawing.Color.White
        Me.ISTIHBARAT.Image = CType(resources.GetObject("ISTIHBARAT.Image"), System.Drawing.Image)
        Me.ISTIHBARAT.Location = New System.Drawing.Point(88, 0)
        Me.ISTIHBARAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ISTIHBARAT.Name = "ISTIHBARAT"
        Me.ISTIHBARAT.Size = New System.Drawing.Size(86, 114)
        Me.ISTIHBARAT.TabIndex = 24
        Me.ISTIHBARAT.TabStop = False
        Me.ISTIHBARAT.Text = "istihbarat"
        Me.ISTIHBARAT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ISTIHBARAT.UseVisualStyleBackColor = False
        '
        'FK_DEGISIM_FISI
        '
        Me.FK_DEGISIM_FISI.BackColor = System.Drawing.Color.MediumPurple
        Me.FK_DEGISIM_FISI.BackgroundImage = CType(resources.GetObject("FK_DEGISIM_FISI.BackgroundImage"), System.Drawing.Image)
        Me.FK_DEGISIM_FISI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.FK_DEGISIM_FISI.ContextMenuStrip = Me.DIZAYN_MENU
        Me.FK_DEGISIM_FISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_DEGISIM_FISI.FlatAppearance.BorderSize = 0
        Me.FK_DEGISIM_FISI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_DEGISIM_FISI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_DEGISIM_FISI.ForeColor = System.Drawing.Color.White
        Me.FK_DEGISIM_FISI.Image = CType(resources.GetObject("FK_DEGISIM_FISI.Image"), System.Drawing.Image)
        Me.FK_DEGISIM_FISI.Location = New System.Drawing.Point(1, 0)
        Me.FK_DEGISIM_FISI.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.FK_DEGISIM_FISI.Name = "FK_DEGISIM_FISI"
        Me.FK_DEGISIM_FISI.Size = New System.Drawing.Size(85, 114)
        Me.FK_DEGISIM_FISI.TabIndex = 23
        Me.FK_DEGISIM_FISI.TabStop = False
        Me.FK_DEGISIM_FISI.Text = "degisim fişi"
        Me.FK_DEGISIM_FISI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FK_DEGISIM_FISI.UseVisualStyleBackColor = False
        '
        'ButtonsSatir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(350, 400)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ButtonsSatir"
        Me.Text = "ButonsSatir"
        Me.DIZAYN_MENU.ResumeLayout(False)
        Me.anaPanel.ResumeLayout(False)
        Me.BaslikPanel.ResumeLayout(False)
        Me.PNL_DEGISIM.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents anaPanel As MyTableLayoutPanel
    Friend WithEvents BaslikPanel As MyTableLayoutPanel
    Friend WithEvents MENU As MyBaslik
    Friend WithEvents KAPAT As Button
    Friend WithEvents FK_PERSONEL As Button
    Friend WithEvents PAKET As Button
    Friend WithEvents FK_DEGISIM_FISI As Button
    Friend WithEvents GARSON_SATIR_IPTAL As Button
    Friend WithEvents DIZAYN_MENU As ContextMenuStrip
    Friend WithEvents DIZAYN As ToolStripMenuItem
    Friend WithEvents TahsilatIcinSecBtn As Button
    Friend WithEvents adEtiketi As Button
    Friend WithEvents PNL_DEGISIM As MyTableLayoutPanel
    Friend WithEvents ISTIHBARAT As Button
End Class
