<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TahsilatIcinUrunSec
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TahsilatIcinUrunSec))
        Me.panelAna = New System.Windows.Forms.TableLayoutPanel()
        Me.panelButonlar = New System.Windows.Forms.TableLayoutPanel()
        Me.secilenlerdenYarimCikar = New System.Windows.Forms.Button()
        Me.tumunuSecilenlereAktar = New System.Windows.Forms.Button()
        Me.birtaneSecilenlereAktar = New System.Windows.Forms.Button()
        Me.tumunuSecilenlerdenCikar = New System.Windows.Forms.Button()
        Me.secilenlerdenBirtaneCikar = New System.Windows.Forms.Button()
        Me.yarimSecilenlereAktar = New System.Windows.Forms.Button()
        Me.TUTAR = New System.Windows.Forms.Button()
        Me.DEVAM = New System.Windows.Forms.Button()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.TAHSILAT_ICIN_SEC = New P_POS.MyBaslik()
        Me.Kapatt = New System.Windows.Forms.Label()
        Me.secilmeyeceklerPanel = New P_POS.MyUrunlerPanel()
        Me.secileceklerPanel = New P_POS.MyUrunlerPanel()
        Me.panelAna.SuspendLayout()
        Me.panelButonlar.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelAna
        '
        Me.panelAna.ColumnCount = 3
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 401.0!))
        Me.panelAna.Controls.Add(Me.baslikPanel, 0, 0)
        Me.panelAna.Controls.Add(Me.secilmeyeceklerPanel, 0, 1)
        Me.panelAna.Controls.Add(Me.secileceklerPanel, 2, 1)
        Me.panelAna.Controls.Add(Me.DEVAM, 2, 2)
        Me.panelAna.Controls.Add(Me.panelButonlar, 1, 1)
        Me.panelAna.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAna.Location = New System.Drawing.Point(0, 0)
        Me.panelAna.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.panelAna.Name = "panelAna"
        Me.panelAna.RowCount = 3
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelAna.Size = New System.Drawing.Size(881, 600)
        Me.panelAna.TabIndex = 0
        '
        'panelButonlar
        '
        Me.panelButonlar.ColumnCount = 1
        Me.panelButonlar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelButonlar.Controls.Add(Me.secilenlerdenYarimCikar, 0, 6)
        Me.panelButonlar.Controls.Add(Me.tumunuSecilenlereAktar, 0, 0)
        Me.panelButonlar.Controls.Add(Me.birtaneSecilenlereAktar, 0, 1)
        Me.panelButonlar.Controls.Add(Me.tumunuSecilenlerdenCikar, 0, 4)
        Me.panelButonlar.Controls.Add(Me.secilenlerdenBirtaneCikar, 0, 5)
        Me.panelButonlar.Controls.Add(Me.yarimSecilenlereAktar, 0, 2)
        Me.panelButonlar.Controls.Add(Me.TUTAR, 0, 3)
        Me.panelButonlar.Location = New System.Drawing.Point(403, 63)
        Me.panelButonlar.Name = "panelButonlar"
        Me.panelButonlar.RowCount = 7
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.panelButonlar.Size = New System.Drawing.Size(74, 446)
        Me.panelButonlar.TabIndex = 0
        '
        'secilenlerdenYarimCikar
        '
        Me.secilenlerdenYarimCikar.BackColor = System.Drawing.Color.Crimson
        Me.secilenlerdenYarimCikar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secilenlerdenYarimCikar.FlatAppearance.BorderSize = 0
        Me.secilenlerdenYarimCikar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.secilenlerdenYarimCikar.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.secilenlerdenYarimCikar.ForeColor = System.Drawing.Color.White
        Me.secilenlerdenYarimCikar.Image = CType(resources.GetObject("secilenlerdenYarimCikar.Image"), System.Drawing.Image)
        Me.secilenlerdenYarimCikar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.secilenlerdenYarimCikar.Location = New System.Drawing.Point(3, 383)
        Me.secilenlerdenYarimCikar.Name = "secilenlerdenYarimCikar"
        Me.secilenlerdenYarimCikar.Size = New System.Drawing.Size(68, 60)
        Me.secilenlerdenYarimCikar.TabIndex = 6
        Me.secilenlerdenYarimCikar.Text = "0.5"
        Me.secilenlerdenYarimCikar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.secilenlerdenYarimCikar.UseVisualStyleBackColor = False
        '
        'tumunuSecilenlereAktar
        '
        Me.tumunuSecilenlereAktar.BackColor = System.Drawing.Color.CornflowerBlue
        Me.tumunuSecilenlereAktar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tumunuSecilenlereAktar.FlatAppearance.BorderSize = 0
        Me.tumunuSecilenlereAktar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tumunuSecilenlereAktar.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.tumunuSecilenlereAktar.ForeColor = System.Drawing.Color.White
        Me.tumunuSecilenlereAktar.Image = CType(resources.GetObject("tumunuSecilenlereAktar.Image"), System.Drawing.Image)
        Me.tumunuSecilenlereAktar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tumunuSecilenlereAktar.Location = New System.Drawing.Point(3, 3)
        Me.tumunuSecilenlereAktar.Name = "tumunuSecilenlereAktar"
        Me.tumunuSecilenlereAktar.Size = New System.Drawing.Size(68, 58)
        Me.tumunuSecilenlereAktar.TabIndex = 0
        Me.tumunuSecilenlereAktar.UseVisualStyleBackColor = False
        '
        'birtaneSecilenlereAktar
        '
        Me.birtaneSecilenlereAktar.BackColor = System.Drawing.Color.CornflowerBlue
        Me.birtaneSecilenlereAktar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birtaneSecilenlereAktar.FlatAppearance.BorderSize = 0
        Me.birtaneSecilenlereAktar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birtaneSecilenlereAktar.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.birtaneSecilenlereAktar.ForeColor = System.Drawing.Color.White
        Me.birtaneSecilenlereAktar.Image = CType(resources.GetObject("birtaneSecilenlereAktar.Image"), System.Drawing.Image)
        Me.birtaneSecilenlereAktar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.birtaneSecilenlereAktar.Location = New System.Drawing.Point(3, 67)
        Me.birtaneSecilenlereAktar.Name = "birtaneSecilenlereAktar"
        Me.birtaneSecilenlereAktar.Size = New System.Drawing.Size(68, 58)
        Me.birtaneSecilenlereAktar.TabIndex = 1
        Me.birtaneSecilenlereAktar.Text = "1"
        Me.birtaneSecilenlereAktar.UseVisualStyleBackColor = False
        '
        'tumunuSecilenlerdenCikar
        '
        Me.tumunuSecilenlerdenCikar.BackColor = System.Drawing.Color.Crimson
        Me.tumunuSecilenlerdenCikar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tumunuSecilenlerdenCikar.FlatAppearance.BorderSize = 0
        Me.tumunuSecilenlerdenCikar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tumunuSecilenlerdenCikar.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.tumunuSecilenlerdenCikar.ForeColor = System.Drawing.Color.White
        Me.tumunuSecilenlerdenCikar.Image = CType(resources.GetObject("tumunuSecilenlerdenCikar.Image"), System.Drawing.Image)
        Me.tumunuSecilenlerdenCikar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tumunuSecilenlerdenCikar.Location = New System.Drawing.Point(3, 255)
        Me.tumunuSecilenlerdenCikar.Name = "tumunuSecilenlerdenCikar"
        Me.tumunuSecilenlerdenCikar.Size = New System.Drawing.Size(68, 58)
        Me.tumunuSecilenlerdenCikar.TabIndex = 3
        Me.tumunuSecilenlerdenCikar.UseVisualStyleBackColor = False
        '
        'secilenlerdenBirtaneCikar
        '
        Me.secilenlerdenBirtaneCikar.BackColor = System.Drawing.Color.Crimson
        Me.secilenlerdenBirtaneCikar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secilenlerdenBirtaneCikar.FlatAppearance.BorderSize = 0
        Me.secilenlerdenBirtaneCikar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.secilenlerdenBirtaneCikar.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.secilenlerdenBirtaneCikar.ForeColor = System.Drawing.Color.White
        Me.secilenlerdenBirtaneCikar.Image = CType(resources.GetObject("secilenlerdenBirtaneCikar.Image"), System.Drawing.Image)
        Me.secilenlerdenBirtaneCikar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.secilenlerdenBirtaneCikar.Location = New System.Drawing.Point(3, 319)
        Me.secilenlerdenBirtaneCikar.Name = "secilenlerdenBirtaneCikar"
        Me.secilenlerdenBirtaneCikar.Size = New System.Drawing.Size(68, 58)
        Me.secilenlerdenBirtaneCikar.TabIndex = 4
        Me.secilenlerdenBirtaneCikar.Text = "1"
        Me.secilenlerdenBirtaneCikar.UseVisualStyleBackColor = False
        '
        'yarimSecilenlereAktar
        '
        Me.yarimSecilenlereAktar.BackColor = System.Drawing.Color.CornflowerBlue
        Me.yarimSecilenlereAktar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.yarimSecilenlereAktar.FlatAppearance.BorderSize = 0
        Me.yarimSecilenlereAktar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.yarimSecilenlereAktar.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.yarimSecilenlereAktar.ForeColor = System.Drawing.Color.White
        Me.yarimSecilenlereAktar.Image = CType(resources.GetObject("yarimSecilenlereAktar.Image"), System.Drawing.Image)
        Me.yarimSecilenlereAktar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.yarimSecilenlereAktar.Location = New System.Drawing.Point(3, 131)
        Me.yarimSecilenlereAktar.Name = "yarimSecilenlereAktar"
        Me.yarimSecilenlereAktar.Size = New System.Drawing.Size(68, 58)
        Me.yarimSecilenlereAktar.TabIndex = 5
        Me.yarimSecilenlereAktar.Text = "0.5"
        Me.yarimSecilenlereAktar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.yarimSecilenlereAktar.UseVisualStyleBackColor = False
        '
        'TUTAR
        '
        Me.TUTAR.BackColor = System.Drawing.Color.SaddleBrown
        Me.TUTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTAR.FlatAppearance.BorderSize = 0
        Me.TUTAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TUTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TUTAR.ForeColor = System.Drawing.Color.White
        Me.TUTAR.Location = New System.Drawing.Point(3, 195)
        Me.TUTAR.Name = "TUTAR"
        Me.TUTAR.Size = New System.Drawing.Size(68, 54)
        Me.TUTAR.TabIndex = 7
        Me.TUTAR.Text = "TUTAR"
        Me.TUTAR.UseVisualStyleBackColor = False
        '
        'DEVAM
        '
        Me.DEVAM.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.DEVAM.Dock = System.Windows.Forms.DockStyle.Right
        Me.DEVAM.FlatAppearance.BorderSize = 0
        Me.DEVAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DEVAM.Image = Global.P_POS.My.Resources.Resources.ok
        Me.DEVAM.Location = New System.Drawing.Point(770, 543)
        Me.DEVAM.Name = "DEVAM"
        Me.DEVAM.Size = New System.Drawing.Size(108, 54)
        Me.DEVAM.TabIndex = 12
        Me.DEVAM.UseVisualStyleBackColor = False
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.panelAna.SetColumnSpan(Me.baslikPanel, 3)
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.baslikPanel.Controls.Add(Me.TAHSILAT_ICIN_SEC, 0, 0)
        Me.baslikPanel.Controls.Add(Me.Kapatt, 1, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(881, 60)
        Me.baslikPanel.TabIndex = 11
        '
        'TAHSILAT_ICIN_SEC
        '
        Me.TAHSILAT_ICIN_SEC.BackColor = System.Drawing.Color.White
        Me.TAHSILAT_ICIN_SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAHSILAT_ICIN_SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.TAHSILAT_ICIN_SEC.ForeColor = System.Drawing.Color.Crimson
        Me.TAHSILAT_ICIN_SEC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TAHSILAT_ICIN_SEC.Location = New System.Drawing.Point(3, 0)
        Me.TAHSILAT_ICIN_SEC.Margin = New System.Windows.Forms.Padding(3, 0, 0, 1)
        Me.TAHSILAT_ICIN_SEC.Name = "TAHSILAT_ICIN_SEC"
        Me.TAHSILAT_ICIN_SEC.Size = New System.Drawing.Size(818, 59)
        Me.TAHSILAT_ICIN_SEC.TabIndex = 0
        Me.TAHSILAT_ICIN_SEC.Text = "xxx"
        Me.TAHSILAT_ICIN_SEC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Kapatt
        '
        Me.Kapatt.Dock = System.Windows.Forms.DockStyle.Right
        Me.Kapatt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Kapatt.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.Kapatt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Kapatt.Location = New System.Drawing.Point(824, 0)
        Me.Kapatt.Name = "Kapatt"
        Me.Kapatt.Size = New System.Drawing.Size(54, 60)
        Me.Kapatt.TabIndex = 9
        Me.Kapatt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'secilmeyeceklerPanel
        '
        Me.secilmeyeceklerPanel.AutoScroll = True
        Me.secilmeyeceklerPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.secilmeyeceklerPanel.BackColor = System.Drawing.Color.Transparent
        Me.secilmeyeceklerPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.secilmeyeceklerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secilmeyeceklerPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.secilmeyeceklerPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!)
        Me.secilmeyeceklerPanel.Location = New System.Drawing.Point(0, 65)
        Me.secilmeyeceklerPanel.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.secilmeyeceklerPanel.Name = "secilmeyeceklerPanel"
        Me.secilmeyeceklerPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.panelAna.SetRowSpan(Me.secilmeyeceklerPanel, 2)
        Me.secilmeyeceklerPanel.SeciliUrunSayisi = 0
        Me.secilmeyeceklerPanel.Size = New System.Drawing.Size(400, 535)
        Me.secilmeyeceklerPanel.TabIndex = 9
        Me.secilmeyeceklerPanel.WrapContents = False
        '
        'secileceklerPanel
        '
        Me.secileceklerPanel.AutoScroll = True
        Me.secileceklerPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.secileceklerPanel.BackColor = System.Drawing.Color.Transparent
        Me.secileceklerPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.secileceklerPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.secileceklerPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.secileceklerPanel.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.secileceklerPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.secileceklerPanel.Location = New System.Drawing.Point(480, 65)
        Me.secileceklerPanel.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.secileceklerPanel.Name = "secileceklerPanel"
        Me.secileceklerPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.secileceklerPanel.SeciliUrunSayisi = 0
        Me.secileceklerPanel.Size = New System.Drawing.Size(400, 475)
        Me.secileceklerPanel.TabIndex = 10
        Me.secileceklerPanel.WrapContents = False
        '
        'TahsilatIcinUrunSec
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(881, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelAna)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TahsilatIcinUrunSec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panelAna.ResumeLayout(False)
        Me.panelButonlar.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelAna As TableLayoutPanel
    Friend WithEvents panelButonlar As TableLayoutPanel
    Friend WithEvents secilmeyeceklerPanel As MyUrunlerPanel
    Friend WithEvents tumunuSecilenlereAktar As Button
    Friend WithEvents birtaneSecilenlereAktar As Button
    Friend WithEvents tumunuSecilenlerdenCikar As Button
    Friend WithEvents secilenlerdenBirtaneCikar As Button
    Friend WithEvents secileceklerPanel As MyUrunlerPanel
    Friend WithEvents baslikPanel As MyTableLayoutPanel
    Friend WithEvents TAHSILAT_ICIN_SEC As MyBaslik
    Friend WithEvents Kapatt As Label
    Friend WithEvents DEVAM As Button
    Friend WithEvents secilenlerdenYarimCikar As Button
    Friend WithEvents yarimSecilenlereAktar As Button
    Friend WithEvents TUTAR As Button
End Class
