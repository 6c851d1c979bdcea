<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AramaFrm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AramaFrm))
        Me.FormAcikmiKotrol = New System.Windows.Forms.Timer(Me.components)
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.TELEFON_TXT = New System.Windows.Forms.Label()
        Me.butonpanel = New P_POS.MyTableLayoutPanel()
        Me.YS_RED = New System.Windows.Forms.Button()
        Me.SONRAKI_SIPARIS = New System.Windows.Forms.Button()
        Me.ONCEKI_SIPARIS = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.YENI = New System.Windows.Forms.Button()
        Me.PAKET_AKTAR = New System.Windows.Forms.Button()
        Me.BEKLET = New System.Windows.Forms.Button()
        Me.PaketBilgisi = New DevExpress.XtraEditors.LabelControl()
        Me.Liste = New System.Windows.Forms.Label()
        Me.FK_ARAMA = New System.Windows.Forms.Label()
        Me.adres0 = New System.Windows.Forms.RadioButton()
        Me.adres1 = New System.Windows.Forms.RadioButton()
        Me.adres2 = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.cariAdi = New System.Windows.Forms.Label()
        Me.DUZELET = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        Me.butonpanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormAcikmiKotrol
        '
        Me.FormAcikmiKotrol.Interval = 1000
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.anapanel.Controls.Add(Me.TELEFON_TXT, 0, 1)
        Me.anapanel.Controls.Add(Me.butonpanel, 0, 7)
        Me.anapanel.Controls.Add(Me.PaketBilgisi, 0, 6)
        Me.anapanel.Controls.Add(Me.Liste, 1, 1)
        Me.anapanel.Controls.Add(Me.FK_ARAMA, 0, 0)
        Me.anapanel.Controls.Add(Me.adres0, 0, 3)
        Me.anapanel.Controls.Add(Me.adres1, 0, 4)
        Me.anapanel.Controls.Add(Me.adres2, 0, 5)
        Me.anapanel.Controls.Add(Me.TableLayoutPanel1, 0, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 8
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.Size = New System.Drawing.Size(1000, 375)
        Me.anapanel.TabIndex = 0
        '
        'TELEFON_TXT
        '
        Me.TELEFON_TXT.Cursor = System.Windows.Forms.Cursors.Default
        Me.TELEFON_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON_TXT.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON_TXT.ForeColor = System.Drawing.Color.Crimson
        Me.TELEFON_TXT.Location = New System.Drawing.Point(1, 40)
        Me.TELEFON_TXT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.TELEFON_TXT.Name = "TELEFON_TXT"
        Me.TELEFON_TXT.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.TELEFON_TXT.Size = New System.Drawing.Size(699, 42)
        Me.TELEFON_TXT.TabIndex = 0
        Me.TELEFON_TXT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'butonpanel
        '
        Me.butonpanel.BackColor = System.Drawing.Color.White
        Me.butonpanel.ColumnCount = 7
        Me.anapanel.SetColumnSpan(Me.butonpanel, 2)
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28566!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28816!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28566!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28566!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28424!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.butonpanel.Controls.Add(Me.YS_RED, 0, 0)
        Me.butonpanel.Controls.Add(Me.SONRAKI_SIPARIS, 6, 0)
        Me.butonpanel.Controls.Add(Me.ONCEKI_SIPARIS, 5, 0)
        Me.butonpanel.Controls.Add(Me.VAZGEC, 0, 0)
        Me.butonpanel.Controls.Add(Me.YENI, 4, 0)
        Me.butonpanel.Controls.Add(Me.PAKET_AKTAR, 3, 0)
        Me.butonpanel.Controls.Add(Me.BEKLET, 2, 0)
        Me.butonpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butonpanel.Location = New System.Drawing.Point(0, 294)
        Me.butonpanel.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.butonpanel.Name = "butonpanel"
        Me.butonpanel.RowCount = 1
        Me.butonpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.butonpanel.Size = New System.Drawing.Size(1000, 81)
        Me.butonpanel.TabIndex = 5
        '
        'YS_RED
        '
        Me.YS_RED.BackColor = System.Drawing.Color.Black
        Me.YS_RED.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YS_RED.FlatAppearance.BorderSize = 0
        Me.YS_RED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YS_RED.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.YS_RED.ForeColor = System.Drawing.Color.White
        Me.YS_RED.Location = New System.Drawing.Point(142, 0)
        Me.YS_RED.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.YS_RED.Name = "YS_RED"
        Me.YS_RED.Size = New System.Drawing.Size(141, 80)
        Me.YS_RED.TabIndex = 6
        Me.YS_RED.TabStop = False
        Me.YS_RED.Text = "YS RED"
        Me.YS_RED.UseVisualStyleBackColor = False
        '
        'SONRAKI_SIPARIS
        '
        Me.SONRAKI_SIPARIS.BackColor = System.Drawing.Color.SaddleBrown
        Me.SONRAKI_SIPARIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SONRAKI_SIPARIS.FlatAppearance.BorderSize = 0
        Me.SONRAKI_SIPARIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SONRAKI_SIPARIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SONRAKI_SIPARIS.ForeColor = System.Drawing.Color.White
        Me.SONRAKI_SIPARIS.Image = CType(resources.GetObject("SONRAKI_SIPARIS.Image"), System.Drawing.Image)
        Me.SONRAKI_SIPARIS.Location = New System.Drawing.Point(852, 0)
        Me.SONRAKI_SIPARIS.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.SONRAKI_SIPARIS.Name = "SONRAKI_SIPARIS"
        Me.SONRAKI_SIPARIS.Size = New System.Drawing.Size(148, 80)
        Me.SONRAKI_SIPARIS.TabIndex = 4
        Me.SONRAKI_SIPARIS.TabStop = False
        Me.SONRAKI_SIPARIS.UseVisualStyleBackColor = False
        '
        'ONCEKI_SIPARIS
        '
        Me.ONCEKI_SIPARIS.BackColor = System.Drawing.Color.SaddleBrown
        Me.ONCEKI_SIPARIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ONCEKI_SIPARIS.FlatAppearance.BorderSize = 0
        Me.ONCEKI_SIPARIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ONCEKI_SIPARIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ONCEKI_SIPARIS.ForeColor = System.Drawing.Color.White
        Me.ONCEKI_SIPARIS.Image = CType(resources.GetObject("ONCEKI_SIPARIS.Image"), System.Drawing.Image)
        Me.ONCEKI_SIPARIS.Location = New System.Drawing.Point(710, 0)
        Me.ONCEKI_SIPARIS.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.ONCEKI_SIPARIS.Name = "ONCEKI_SIPARIS"
        Me.ONCEKI_SIPARIS.Size = New System.Drawing.Size(141, 80)
        Me.ONCEKI_SIPARIS.TabIndex = 3
        Me.ONCEKI_SIPARIS.TabStop = False
        Me.ONCEKI_SIPARIS.UseVisualStyleBackColor = False
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.Crimson
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.frmKapat
        Me.VAZGEC.Location = New System.Drawing.Point(0, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(141, 80)
        Me.VAZGEC.TabIndex = 0
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'YENI
        '
        Me.YENI.BackColor = System.Drawing.Color.CornflowerBlue
        Me.YENI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YENI.FlatAppearance.BorderSize = 0
        Me.YENI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YENI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.YENI.ForeColor = System.Drawing.Color.White
        Me.YENI.Location = New System.Drawing.Point(568, 0)
        Me.YENI.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.YENI.Name = "YENI"
        Me.YENI.Size = New System.Drawing.Size(141, 80)
        Me.YENI.TabIndex = 5
        Me.YENI.TabStop = False
        Me.YENI.Text = "Yeni"
        Me.YENI.UseVisualStyleBackColor = False
        '
        'PAKET_AKTAR
        '
        Me.PAKET_AKTAR.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.PAKET_AKTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKET_AKTAR.FlatAppearance.BorderSize = 0
        Me.PAKET_AKTAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAKET_AKTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.PAKET_AKTAR.ForeColor = System.Drawing.Color.White
        Me.PAKET_AKTAR.Location = New System.Drawing.Point(426, 0)
        Me.PAKET_AKTAR.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.PAKET_AKTAR.Name = "PAKET_AKTAR"
        Me.PAKET_AKTAR.Size = New System.Drawing.Size(141, 80)
        Me.PAKET_AKTAR.TabIndex = 1
        Me.PAKET_AKTAR.TabStop = False
        Me.PAKET_AKTAR.Text = "paketeaktar"
        Me.PAKET_AKTAR.UseVisualStyleBackColor = False
        '
        'BEKLET
        '
        Me.BEKLET.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BEKLET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BEKLET.FlatAppearance.BorderSize = 0
        Me.BEKLET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BEKLET.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.BEKLET.ForeColor = System.Drawing.Color.White
        Me.BEKLET.Location = New System.Drawing.Point(284, 0)
        Me.BEKLET.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.BEKLET.Name = "BEKLET"
        Me.BEKLET.Size = New System.Drawing.Size(141, 80)
        Me.BEKLET.TabIndex = 2
        Me.BEKLET.TabStop = False
        Me.BEKLET.Text = "beklet"
        Me.BEKLET.UseVisualStyleBackColor = False
        '
        'PaketBilgisi
        '
        Me.PaketBilgisi.AllowHtmlString = True
        Me.PaketBilgisi.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PaketBilgisi.Appearance.ForeColor = System.Drawing.Color.Black
        Me.PaketBilgisi.Appearance.Options.UseFont = True
        Me.PaketBilgisi.Appearance.Options.UseForeColor = True
        Me.PaketBilgisi.Appearance.Options.UseTextOptions = True
        Me.PaketBilgisi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.PaketBilgisi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaketBilgisi.Location = New System.Drawing.Point(1, 250)
        Me.PaketBilgisi.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.PaketBilgisi.Name = "PaketBilgisi"
        Me.PaketBilgisi.Size = New System.Drawing.Size(699, 42)
        Me.PaketBilgisi.TabIndex = 6
        '
        'Liste
        '
        Me.Liste.BackColor = System.Drawing.Color.White
        Me.Liste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Liste.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Liste.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Liste.Location = New System.Drawing.Point(700, 40)
        Me.Liste.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.Liste.Name = "Liste"
        Me.anapanel.SetRowSpan(Me.Liste, 6)
        Me.Liste.Size = New System.Drawing.Size(300, 251)
        Me.Liste.TabIndex = 7
        '
        'FK_ARAMA
        '
        Me.FK_ARAMA.AutoSize = True
        Me.FK_ARAMA.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.FK_ARAMA, 2)
        Me.FK_ARAMA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FK_ARAMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_ARAMA.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_ARAMA.ForeColor = System.Drawing.Color.Black
        Me.FK_ARAMA.Location = New System.Drawing.Point(0, 0)
        Me.FK_ARAMA.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_ARAMA.Name = "FK_ARAMA"
        Me.FK_ARAMA.Size = New System.Drawing.Size(1000, 39)
        Me.FK_ARAMA.TabIndex = 8
        Me.FK_ARAMA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'adres0
        '
        Me.adres0.AutoSize = True
        Me.adres0.Checked = True
        Me.adres0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres0.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.adres0.ForeColor = System.Drawing.Color.Navy
        Me.adres0.Location = New System.Drawing.Point(1, 124)
        Me.adres0.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.adres0.Name = "adres0"
        Me.adres0.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.adres0.Size = New System.Drawing.Size(699, 42)
        Me.adres0.TabIndex = 9
        Me.adres0.TabStop = True
        Me.adres0.Text = "İŞ"
        Me.adres0.UseVisualStyleBackColor = True
        '
        'adres1
        '
        Me.adres1.AutoSize = True
        Me.adres1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres1.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.adres1.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.adres1.Location = New System.Drawing.Point(1, 166)
        Me.adres1.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.adres1.Name = "adres1"
        Me.adres1.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.adres1.Size = New System.Drawing.Size(699, 42)
        Me.adres1.TabIndex = 10
        Me.adres1.Text = "EV"
        Me.adres1.UseVisualStyleBackColor = True
        '
        'adres2
        '
        Me.adres2.AutoSize = True
        Me.adres2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres2.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.adres2.ForeColor = System.Drawing.Color.DarkGreen
        Me.adres2.Location = New System.Drawing.Point(1, 208)
        Me.adres2.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.adres2.Name = "adres2"
        Me.adres2.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.adres2.Size = New System.Drawing.Size(699, 42)
        Me.adres2.TabIndex = 11
        Me.adres2.Text = "DİĞER"
        Me.adres2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cariAdi, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DUZELET, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 82)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(700, 42)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'cariAdi
        '
        Me.cariAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cariAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.cariAdi.Location = New System.Drawing.Point(61, 0)
        Me.cariAdi.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.cariAdi.Name = "cariAdi"
        Me.cariAdi.Size = New System.Drawing.Size(638, 42)
        Me.cariAdi.TabIndex = 1
        Me.cariAdi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DUZELET
        '
        Me.DUZELET.BackColor = System.Drawing.Color.Chocolate
        Me.DUZELET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DUZELET.FlatAppearance.BorderSize = 0
        Me.DUZELET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DUZELET.ForeColor = System.Drawing.Color.White
        Me.DUZELET.Image = CType(resources.GetObject("DUZELET.Image"), System.Drawing.Image)
        Me.DUZELET.Location = New System.Drawing.Point(1, 0)
        Me.DUZELET.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.DUZELET.Name = "DUZELET"
        Me.DUZELET.Size = New System.Drawing.Size(59, 41)
        Me.DUZELET.TabIndex = 8
        Me.DUZELET.TabStop = False
        Me.DUZELET.UseVisualStyleBackColor = False
        '
        'AramaFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 375)
        Me.ControlBox = False
        Me.Controls.Add(Me.anapanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "AramaFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        Me.butonpanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TELEFON_TXT As Label
    Friend WithEvents cariAdi As Label
    Friend WithEvents VAZGEC As Button
    Friend WithEvents PAKET_AKTAR As Button
    Friend WithEvents BEKLET As Button
    Friend WithEvents PaketBilgisi As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SONRAKI_SIPARIS As Button
    Friend WithEvents ONCEKI_SIPARIS As Button
    Friend WithEvents Liste As Label
    Friend WithEvents YENI As Button
    Friend WithEvents YS_RED As Button
    Friend WithEvents FK_ARAMA As Label
    Friend WithEvents adres0 As RadioButton
    Friend WithEvents adres1 As RadioButton
    Friend WithEvents adres2 As RadioButton
    Friend WithEvents TableLayoutPanel1 As MyTableLayoutPanel
    Friend WithEvents DUZELET As Button
    Friend WithEvents FormAcikmiKotrol As Timer
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents butonpanel As MyTableLayoutPanel
End Class
