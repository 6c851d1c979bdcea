Imports P_POS
Namespace Global.QUALALIA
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
        Me.baslikPanel = New QUALALIA.MyTableLayoutPanel()
        Me.TAHSILAT_ICIN_SEC = New QUALALIA.MyBaslik()
        Me.Kapatt = New System.Windows.Forms.Label()
        Me.secilmeyeceklerPanel = New QUALALIA.MyUrunlerPanel()
        Me.secileceklerPanel = New QUALALIA.MyUrunlerPanel()
        Me.panelButonlar = New System.Windows.Forms.TableLayoutPanel()
        Me.miktarText = New System.Windows.Forms.TextBox()
        Me.secilenlerdenYarimCikar = New System.Windows.Forms.Button()
        Me.tumunuSecilenlereAktar = New System.Windows.Forms.Button()
        Me.birtaneSecilenlereAktar = New System.Windows.Forms.Button()
        Me.tumunuSecilenlerdenCikar = New System.Windows.Forms.Button()
        Me.secilenlerdenBirtaneCikar = New System.Windows.Forms.Button()
        Me.yarimSecilenlereAktar = New System.Windows.Forms.Button()
        Me.TUTAR = New System.Windows.Forms.Button()
        Me.secileceklerToplam = New System.Windows.Forms.Label()
        Me.secilmeyeceklerToplam = New System.Windows.Forms.Label()
        Me.BOL = New System.Windows.Forms.Button()
        Me.PARCALA = New System.Windows.Forms.Button()
        Me.bolTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.birBolu5 = New System.Windows.Forms.Button()
        Me.birBolu4 = New System.Windows.Forms.Button()
        Me.birBolu3 = New System.Windows.Forms.Button()
        Me.birBolu2 = New System.Windows.Forms.Button()
        Me.panelAna.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.panelButonlar.SuspendLayout()
        Me.bolTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelAna
        '
        Me.panelAna.ColumnCount = 4
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 355.0!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 355.0!))
        Me.panelAna.Controls.Add(Me.baslikPanel, 0, 0)
        Me.panelAna.Controls.Add(Me.secilmeyeceklerPanel, 0, 1)
        Me.panelAna.Controls.Add(Me.secileceklerPanel, 3, 1)
        Me.panelAna.Controls.Add(Me.panelButonlar, 1, 1)
        Me.panelAna.Controls.Add(Me.secileceklerToplam, 3, 2)
        Me.panelAna.Controls.Add(Me.secilmeyeceklerToplam, 0, 2)
        Me.panelAna.Controls.Add(Me.BOL, 1, 3)
        Me.panelAna.Controls.Add(Me.PARCALA, 3, 3)
        Me.panelAna.Controls.Add(Me.bolTableLayoutPanel, 2, 1)
        Me.panelAna.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAna.Location = New System.Drawing.Point(0, 0)
        Me.panelAna.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.panelAna.Name = "panelAna"
        Me.panelAna.RowCount = 4
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelAna.Size = New System.Drawing.Size(881, 600)
        Me.panelAna.TabIndex = 0
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.panelAna.SetColumnSpan(Me.baslikPanel, 4)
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
        Me.Kapatt.Image = My.Resources.Resources.kapat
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
        Me.secilmeyeceklerPanel.SeciliUrunSayisi = 0
        Me.secilmeyeceklerPanel.Size = New System.Drawing.Size(355, 450)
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
        Me.secileceklerPanel.Location = New System.Drawing.Point(485, 65)
        Me.secileceklerPanel.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.secileceklerPanel.Name = "secileceklerPanel"
        Me.secileceklerPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.secileceklerPanel.SeciliUrunSayisi = 0
        Me.secileceklerPanel.Size = New System.Drawing.Size(396, 450)
        Me.secileceklerPanel.TabIndex = 10
        Me.secileceklerPanel.WrapContents = False
        '
        'panelButonlar
        '
        Me.panelButonlar.ColumnCount = 1
        Me.panelButonlar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelButonlar.Controls.Add(Me.miktarText, 0, 3)
        Me.panelButonlar.Controls.Add(Me.secilenlerdenYarimCikar, 0, 7)
        Me.panelButonlar.Controls.Add(Me.tumunuSecilenlereAktar, 0, 0)
        Me.panelButonlar.Controls.Add(Me.birtaneSecilenlereAktar, 0, 1)
        Me.panelButonlar.Controls.Add(Me.tumunuSecilenlerdenCikar, 0, 5)
        Me.panelButonlar.Controls.Add(Me.secilenlerdenBirtaneCikar, 0, 6)
        Me.panelButonlar.Controls.Add(Me.yarimSecilenlereAktar, 0, 2)
        Me.panelButonlar.Controls.Add(Me.TUTAR, 0, 4)
        Me.panelButonlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelButonlar.Location = New System.Drawing.Point(358, 63)
        Me.panelButonlar.Name = "panelButonlar"
        Me.panelButonlar.RowCount = 8
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28816!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.panelButonlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.panelButonlar.Size = New System.Drawing.Size(74, 449)
        Me.panelButonlar.TabIndex = 0
        '
        'miktarText
        '
        Me.miktarText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.miktarText.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.miktarText.Location = New System.Drawing.Point(3, 178)
        Me.miktarText.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.miktarText.Name = "miktarText"
        Me.miktarText.Size = New System.Drawing.Size(68, 33)
        Me.miktarText.TabIndex = 8
        Me.miktarText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.secilenlerdenYarimCikar.Location = New System.Drawing.Point(3, 393)
        Me.secilenlerdenYarimCikar.Name = "secilenlerdenYarimCikar"
        Me.secilenlerdenYarimCikar.Size = New System.Drawing.Size(68, 53)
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
        Me.tumunuSecilenlereAktar.Size = New System.Drawing.Size(68, 49)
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
        Me.birtaneSecilenlereAktar.Location = New System.Drawing.Point(3, 58)
        Me.birtaneSecilenlereAktar.Name = "birtaneSecilenlereAktar"
        Me.birtaneSecilenlereAktar.Size = New System.Drawing.Size(68, 49)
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
        Me.tumunuSecilenlerdenCikar.Location = New System.Drawing.Point(3, 283)
        Me.tumunuSecilenlerdenCikar.Name = "tumunuSecilenlerdenCikar"
        Me.tumunuSecilenlerdenCikar.Size = New System.Drawing.Size(68, 49)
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
        Me.secilenlerdenBirtaneCikar.Location = New System.Drawing.Point(3, 338)
        Me.secilenlerdenBirtaneCikar.Name = "secilenlerdenBirtaneCikar"
        Me.secilenlerdenBirtaneCikar.Size = New System.Drawing.Size(68, 49)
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
        Me.yarimSecilenlereAktar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.yarimSecilenlereAktar.ForeColor = System.Drawing.Color.White
        Me.yarimSecilenlereAktar.Image = CType(resources.GetObject("yarimSecilenlereAktar.Image"), System.Drawing.Image)
        Me.yarimSecilenlereAktar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.yarimSecilenlereAktar.Location = New System.Drawing.Point(3, 113)
        Me.yarimSecilenlereAktar.Name = "yarimSecilenlereAktar"
        Me.yarimSecilenlereAktar.Size = New System.Drawing.Size(68, 49)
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
        Me.TUTAR.Location = New System.Drawing.Point(3, 223)
        Me.TUTAR.Name = "TUTAR"
        Me.TUTAR.Size = New System.Drawing.Size(68, 54)
        Me.TUTAR.TabIndex = 7
        Me.TUTAR.Text = "TUTAR"
        Me.TUTAR.UseVisualStyleBackColor = False
        '
        'secileceklerToplam
        '
        Me.secileceklerToplam.Dock = System.Windows.Forms.DockStyle.Right
        Me.secileceklerToplam.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secileceklerToplam.Location = New System.Drawing.Point(544, 515)
        Me.secileceklerToplam.Name = "secileceklerToplam"
        Me.secileceklerToplam.Size = New System.Drawing.Size(334, 25)
        Me.secileceklerToplam.TabIndex = 13
        Me.secileceklerToplam.Text = "0.00"
        Me.secileceklerToplam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'secilmeyeceklerToplam
        '
        Me.secilmeyeceklerToplam.Dock = System.Windows.Forms.DockStyle.Right
        Me.secilmeyeceklerToplam.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secilmeyeceklerToplam.Location = New System.Drawing.Point(3, 515)
        Me.secilmeyeceklerToplam.Name = "secilmeyeceklerToplam"
        Me.secilmeyeceklerToplam.Size = New System.Drawing.Size(349, 25)
        Me.secilmeyeceklerToplam.TabIndex = 14
        Me.secilmeyeceklerToplam.Text = "0.00"
        Me.secilmeyeceklerToplam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BOL
        '
        Me.BOL.BackColor = System.Drawing.Color.MediumPurple
        Me.BOL.BackgroundImage = CType(resources.GetObject("BOL.BackgroundImage"), System.Drawing.Image)
        Me.BOL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BOL.FlatAppearance.BorderSize = 0
        Me.BOL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BOL.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BOL.ForeColor = System.Drawing.Color.White
        Me.BOL.Image = CType(resources.GetObject("BOL.Image"), System.Drawing.Image)
        Me.BOL.Location = New System.Drawing.Point(356, 540)
        Me.BOL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BOL.Name = "BOL"
        Me.BOL.Size = New System.Drawing.Size(78, 59)
        Me.BOL.TabIndex = 15
        Me.BOL.TabStop = False
        Me.BOL.Text = "böl"
        Me.BOL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BOL.UseVisualStyleBackColor = False
        '
        'PARCALA
        '
        Me.PARCALA.BackColor = System.Drawing.Color.MediumPurple
        Me.PARCALA.BackgroundImage = CType(resources.GetObject("PARCALA.BackgroundImage"), System.Drawing.Image)
        Me.PARCALA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PARCALA.Dock = System.Windows.Forms.DockStyle.Right
        Me.PARCALA.FlatAppearance.BorderSize = 0
        Me.PARCALA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PARCALA.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PARCALA.ForeColor = System.Drawing.Color.White
        Me.PARCALA.Image = CType(resources.GetObject("PARCALA.Image"), System.Drawing.Image)
        Me.PARCALA.Location = New System.Drawing.Point(805, 540)
        Me.PARCALA.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.PARCALA.Name = "PARCALA"
        Me.PARCALA.Size = New System.Drawing.Size(75, 59)
        Me.PARCALA.TabIndex = 16
        Me.PARCALA.TabStop = False
        Me.PARCALA.Tag = "0"
        Me.PARCALA.Text = "parçala"
        Me.PARCALA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PARCALA.UseVisualStyleBackColor = False
        '
        'bolTableLayoutPanel
        '
        Me.bolTableLayoutPanel.ColumnCount = 1
        Me.bolTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.bolTableLayoutPanel.Controls.Add(Me.birBolu5, 0, 3)
        Me.bolTableLayoutPanel.Controls.Add(Me.birBolu4, 0, 2)
        Me.bolTableLayoutPanel.Controls.Add(Me.birBolu3, 0, 1)
        Me.bolTableLayoutPanel.Controls.Add(Me.birBolu2, 0, 0)
        Me.bolTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bolTableLayoutPanel.Location = New System.Drawing.Point(435, 130)
        Me.bolTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0, 70, 0, 70)
        Me.bolTableLayoutPanel.Name = "bolTableLayoutPanel"
        Me.bolTableLayoutPanel.RowCount = 4
        Me.bolTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.bolTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.bolTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.bolTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.bolTableLayoutPanel.Size = New System.Drawing.Size(50, 315)
        Me.bolTableLayoutPanel.TabIndex = 17
        '
        'birBolu5
        '
        Me.birBolu5.BackColor = System.Drawing.Color.Indigo
        Me.birBolu5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu5.FlatAppearance.BorderSize = 0
        Me.birBolu5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu5.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.birBolu5.ForeColor = System.Drawing.Color.White
        Me.birBolu5.Location = New System.Drawing.Point(0, 234)
        Me.birBolu5.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.birBolu5.Name = "birBolu5"
        Me.birBolu5.Size = New System.Drawing.Size(50, 80)
        Me.birBolu5.TabIndex = 34
        Me.birBolu5.Text = "1/5"
        Me.birBolu5.UseVisualStyleBackColor = False
        '
        'birBolu4
        '
        Me.birBolu4.BackColor = System.Drawing.Color.SlateBlue
        Me.birBolu4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu4.FlatAppearance.BorderSize = 0
        Me.birBolu4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu4.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.birBolu4.ForeColor = System.Drawing.Color.White
        Me.birBolu4.Location = New System.Drawing.Point(0, 156)
        Me.birBolu4.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.birBolu4.Name = "birBolu4"
        Me.birBolu4.Size = New System.Drawing.Size(50, 77)
        Me.birBolu4.TabIndex = 33
        Me.birBolu4.Text = "1/4"
        Me.birBolu4.UseVisualStyleBackColor = False
        '
        'birBolu3
        '
        Me.birBolu3.BackColor = System.Drawing.Color.Indigo
        Me.birBolu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu3.FlatAppearance.BorderSize = 0
        Me.birBolu3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu3.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.birBolu3.ForeColor = System.Drawing.Color.White
        Me.birBolu3.Location = New System.Drawing.Point(0, 78)
        Me.birBolu3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.birBolu3.Name = "birBolu3"
        Me.birBolu3.Size = New System.Drawing.Size(50, 77)
        Me.birBolu3.TabIndex = 32
        Me.birBolu3.Text = "1/3"
        Me.birBolu3.UseVisualStyleBackColor = False
        '
        'birBolu2
        '
        Me.birBolu2.BackColor = System.Drawing.Color.SlateBlue
        Me.birBolu2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu2.FlatAppearance.BorderSize = 0
        Me.birBolu2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu2.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.birBolu2.ForeColor = System.Drawing.Color.White
        Me.birBolu2.Location = New System.Drawing.Point(0, 0)
        Me.birBolu2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.birBolu2.Name = "birBolu2"
        Me.birBolu2.Size = New System.Drawing.Size(50, 77)
        Me.birBolu2.TabIndex = 31
        Me.birBolu2.Text = "1/2"
        Me.birBolu2.UseVisualStyleBackColor = False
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
        Me.baslikPanel.ResumeLayout(False)
        Me.panelButonlar.ResumeLayout(False)
        Me.panelButonlar.PerformLayout()
        Me.bolTableLayoutPanel.ResumeLayout(False)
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
    Friend WithEvents secilenlerdenYarimCikar As Button
    Friend WithEvents yarimSecilenlereAktar As Button
    Friend WithEvents TUTAR As Button
    Friend WithEvents secileceklerToplam As Label
    Friend WithEvents secilmeyeceklerToplam As Label
    Friend WithEvents BOL As Button
    Friend WithEvents PARCALA As Button
    Friend WithEvents miktarText As TextBox
    Friend WithEvents bolTableLayoutPanel As TableLayoutPanel
    Friend WithEvents birBolu2 As Button
    Friend WithEvents birBolu5 As Button
    Friend WithEvents birBolu4 As Button
    Friend WithEvents birBolu3 As Button
End Class
End Namespace
