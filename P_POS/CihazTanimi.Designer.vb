<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CihazTanimi
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.ustPanel = New P_POS.MyTableLayoutPanel()
        Me.Kapat = New System.Windows.Forms.Button()
        Me.AD = New P_POS.MyBaslik()
        Me.AB1 = New System.Windows.Forms.Label()
        Me.B9 = New System.Windows.Forms.Label()
        Me.B8 = New System.Windows.Forms.Label()
        Me.B7 = New System.Windows.Forms.Label()
        Me.B6 = New System.Windows.Forms.Label()
        Me.B5 = New System.Windows.Forms.Label()
        Me.B4 = New System.Windows.Forms.Label()
        Me.B3 = New System.Windows.Forms.Label()
        Me.B2 = New System.Windows.Forms.Label()
        Me.B1 = New System.Windows.Forms.Label()
        Me.PORT = New System.Windows.Forms.Label()
        Me.IP = New System.Windows.Forms.Label()
        Me.ISYERI_NO = New System.Windows.Forms.Label()
        Me.CIHAZ_MODEL = New System.Windows.Forms.Label()
        Me.YAZARKASA_SERINO = New System.Windows.Forms.Label()
        Me.YAZARKASA_MARKASI_lbl = New System.Windows.Forms.Label()
        Me.itvnPanel = New P_POS.MyTableLayoutPanel()
        Me.ISYERI_NO_txt = New DevExpress.XtraEditors.TextEdit()
        Me.TERMINAL_NO_txt = New DevExpress.XtraEditors.TextEdit()
        Me.VERSIYON_txt = New DevExpress.XtraEditors.TextEdit()
        Me.YAZARKASA_SERINO_txt = New DevExpress.XtraEditors.TextEdit()
        Me.CIHAZ_MODEL_txt = New DevExpress.XtraEditors.TextEdit()
        Me.YAZARKASA_MARKASI = New DevExpress.XtraEditors.TextEdit()
        Me.PORT_txt = New P_POS.MyText()
        Me.B1_txt = New P_POS.MyText()
        Me.B2_txt = New P_POS.MyText()
        Me.B3_txt = New P_POS.MyText()
        Me.B4_txt = New P_POS.MyText()
        Me.B5_txt = New P_POS.MyText()
        Me.B6_txt = New P_POS.MyText()
        Me.B7_txt = New P_POS.MyText()
        Me.B8_txt = New P_POS.MyText()
        Me.B9_txt = New P_POS.MyText()
        Me.AB1_txt = New P_POS.MyText()
        Me.IP_PANEL = New P_POS.MyTableLayoutPanel()
        Me.IP_txt = New DevExpress.XtraEditors.TextEdit()
        Me.MAC_txt = New DevExpress.XtraEditors.TextEdit()
        Me.butonPanel = New P_POS.MyTableLayoutPanel()
        Me.Kaydet = New System.Windows.Forms.Button()
        Me.Eslestir = New System.Windows.Forms.Button()
        Me.AyarYukle = New System.Windows.Forms.Button()
        Me.YemekCekiPanel = New P_POS.MyFlowLayoutPanel()
        Me.yemekCekiUygulamalari = New System.Windows.Forms.Label()
        Me.AB2_txt = New P_POS.MyText()
        Me.BANKA_VARMI_txt = New DevExpress.XtraEditors.CheckEdit()
        Me.KASADAN_BARKOD_YAZDIR_txt = New DevExpress.XtraEditors.CheckEdit()
        Me.YEMEK_CEKI = New DevExpress.XtraEditors.CheckEdit()
        Me.TEK_SATIR = New DevExpress.XtraEditors.CheckEdit()
        Me.DEVAMLI_DEPARTMAN_SAT_txt = New DevExpress.XtraEditors.CheckEdit()
        Me._KASIYER_ID = New P_POS.MyText()
        Me._KASIYER_AD = New P_POS.MyText()
        Me._KASIYER_SIFRE = New P_POS.MyText()
        Me._KASIYER_SUPER_SIFRE = New P_POS.MyText()
        Me._LKASIYER_ID = New System.Windows.Forms.Label()
        Me._LKASIYER_AD = New System.Windows.Forms.Label()
        Me._LKASIYER_SIFRE = New System.Windows.Forms.Label()
        Me._LKASIYER_SUPER_SIFRE = New System.Windows.Forms.Label()
        Me.anaPanel.SuspendLayout()
        Me.ustPanel.SuspendLayout()
        Me.itvnPanel.SuspendLayout()
        CType(Me.ISYERI_NO_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERMINAL_NO_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERSIYON_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YAZARKASA_SERINO_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CIHAZ_MODEL_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YAZARKASA_MARKASI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PORT_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B4_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B7_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B8_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B9_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AB1_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IP_PANEL.SuspendLayout()
        CType(Me.IP_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAC_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.butonPanel.SuspendLayout()
        CType(Me.AB2_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANKA_VARMI_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KASADAN_BARKOD_YAZDIR_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YEMEK_CEKI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEK_SATIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEVAMLI_DEPARTMAN_SAT_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._KASIYER_ID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._KASIYER_AD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._KASIYER_SIFRE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._KASIYER_SUPER_SIFRE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 3
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 189.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 236.0!))
        Me.anaPanel.Controls.Add(Me.ustPanel, 0, 0)
        Me.anaPanel.Controls.Add(Me.AB1, 0, 17)
        Me.anaPanel.Controls.Add(Me.B9, 0, 16)
        Me.anaPanel.Controls.Add(Me.B8, 0, 15)
        Me.anaPanel.Controls.Add(Me.B7, 0, 14)
        Me.anaPanel.Controls.Add(Me.B6, 0, 13)
        Me.anaPanel.Controls.Add(Me.B5, 0, 12)
        Me.anaPanel.Controls.Add(Me.B4, 0, 11)
        Me.anaPanel.Controls.Add(Me.B3, 0, 10)
        Me.anaPanel.Controls.Add(Me.B2, 0, 9)
        Me.anaPanel.Controls.Add(Me.B1, 0, 8)
        Me.anaPanel.Controls.Add(Me.PORT, 0, 6)
        Me.anaPanel.Controls.Add(Me.IP, 0, 5)
        Me.anaPanel.Controls.Add(Me.ISYERI_NO, 0, 4)
        Me.anaPanel.Controls.Add(Me.CIHAZ_MODEL, 0, 3)
        Me.anaPanel.Controls.Add(Me.YAZARKASA_SERINO, 0, 2)
        Me.anaPanel.Controls.Add(Me.YAZARKASA_MARKASI_lbl, 0, 1)
        Me.anaPanel.Controls.Add(Me.itvnPanel, 1, 4)
        Me.anaPanel.Controls.Add(Me.YAZARKASA_SERINO_txt, 1, 2)
        Me.anaPanel.Controls.Add(Me.CIHAZ_MODEL_txt, 1, 3)
        Me.anaPanel.Controls.Add(Me.YAZARKASA_MARKASI, 1, 1)
        Me.anaPanel.Controls.Add(Me.PORT_txt, 1, 6)
        Me.anaPanel.Controls.Add(Me.B1_txt, 1, 8)
        Me.anaPanel.Controls.Add(Me.B2_txt, 1, 9)
        Me.anaPanel.Controls.Add(Me.B3_txt, 1, 10)
        Me.anaPanel.Controls.Add(Me.B4_txt, 1, 11)
        Me.anaPanel.Controls.Add(Me.B5_txt, 1, 12)
        Me.anaPanel.Controls.Add(Me.B6_txt, 1, 13)
        Me.anaPanel.Controls.Add(Me.B7_txt, 1, 14)
        Me.anaPanel.Controls.Add(Me.B8_txt, 1, 15)
        Me.anaPanel.Controls.Add(Me.B9_txt, 1, 16)
        Me.anaPanel.Controls.Add(Me.AB1_txt, 1, 17)
        Me.anaPanel.Controls.Add(Me.IP_PANEL, 1, 5)
        Me.anaPanel.Controls.Add(Me.butonPanel, 1, 19)
        Me.anaPanel.Controls.Add(Me.YemekCekiPanel, 1, 18)
        Me.anaPanel.Controls.Add(Me.yemekCekiUygulamalari, 0, 18)
        Me.anaPanel.Controls.Add(Me.AB2_txt, 2, 17)
        Me.anaPanel.Controls.Add(Me.BANKA_VARMI_txt, 1, 7)
        Me.anaPanel.Controls.Add(Me.KASADAN_BARKOD_YAZDIR_txt, 2, 6)
        Me.anaPanel.Controls.Add(Me.YEMEK_CEKI, 2, 7)
        Me.anaPanel.Controls.Add(Me.TEK_SATIR, 0, 7)
        Me.anaPanel.Controls.Add(Me.DEVAMLI_DEPARTMAN_SAT_txt, 2, 8)
        Me.anaPanel.Controls.Add(Me._KASIYER_ID, 2, 10)
        Me.anaPanel.Controls.Add(Me._KASIYER_AD, 2, 12)
        Me.anaPanel.Controls.Add(Me._KASIYER_SIFRE, 2, 14)
        Me.anaPanel.Controls.Add(Me._KASIYER_SUPER_SIFRE, 2, 16)
        Me.anaPanel.Controls.Add(Me._LKASIYER_ID, 2, 9)
        Me.anaPanel.Controls.Add(Me._LKASIYER_AD, 2, 11)
        Me.anaPanel.Controls.Add(Me._LKASIYER_SIFRE, 2, 13)
        Me.anaPanel.Controls.Add(Me._LKASIYER_SUPER_SIFRE, 2, 15)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.anaPanel.RowCount = 21
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anaPanel.Size = New System.Drawing.Size(694, 594)
        Me.anaPanel.TabIndex = 0
        '
        'ustPanel
        '
        Me.ustPanel.ColumnCount = 2
        Me.anaPanel.SetColumnSpan(Me.ustPanel, 3)
        Me.ustPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ustPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.ustPanel.Controls.Add(Me.Kapat, 1, 0)
        Me.ustPanel.Controls.Add(Me.AD, 0, 0)
        Me.ustPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ustPanel.Location = New System.Drawing.Point(1, 1)
        Me.ustPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ustPanel.Name = "ustPanel"
        Me.ustPanel.RowCount = 1
        Me.ustPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ustPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ustPanel.Size = New System.Drawing.Size(692, 55)
        Me.ustPanel.TabIndex = 68
        '
        'Kapat
        '
        Me.Kapat.BackColor = System.Drawing.Color.White
        Me.Kapat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Kapat.FlatAppearance.BorderSize = 0
        Me.Kapat.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.Kapat.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.Kapat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Kapat.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Kapat.ForeColor = System.Drawing.Color.White
        Me.Kapat.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.Kapat.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Kapat.Location = New System.Drawing.Point(632, 0)
        Me.Kapat.Margin = New System.Windows.Forms.Padding(0)
        Me.Kapat.Name = "Kapat"
        Me.Kapat.Size = New System.Drawing.Size(60, 55)
        Me.Kapat.TabIndex = 3
        Me.Kapat.UseVisualStyleBackColor = False
        '
        'AD
        '
        Me.AD.BackColor = System.Drawing.Color.White
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.AD.ForeColor = System.Drawing.Color.Crimson
        Me.AD.Location = New System.Drawing.Point(0, 0)
        Me.AD.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(632, 54)
        Me.AD.TabIndex = 4
        Me.AD.Text = "Yazarkasa tanıtım kartı"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AB1
        '
        Me.AB1.AutoSize = True
        Me.AB1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AB1.Location = New System.Drawing.Point(4, 408)
        Me.AB1.Name = "AB1"
        Me.AB1.Size = New System.Drawing.Size(183, 22)
        Me.AB1.TabIndex = 34
        Me.AB1.Text = "Alt başlık 1"
        Me.AB1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B9
        '
        Me.B9.AutoSize = True
        Me.B9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B9.Location = New System.Drawing.Point(4, 386)
        Me.B9.Name = "B9"
        Me.B9.Size = New System.Drawing.Size(183, 22)
        Me.B9.TabIndex = 32
        Me.B9.Text = "Başlık 9"
        Me.B9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B8
        '
        Me.B8.AutoSize = True
        Me.B8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B8.Location = New System.Drawing.Point(4, 364)
        Me.B8.Name = "B8"
        Me.B8.Size = New System.Drawing.Size(183, 22)
        Me.B8.TabIndex = 30
        Me.B8.Text = "Başlık 8"
        Me.B8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B7
        '
        Me.B7.AutoSize = True
        Me.B7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B7.Location = New System.Drawing.Point(4, 342)
        Me.B7.Name = "B7"
        Me.B7.Size = New System.Drawing.Size(183, 22)
        Me.B7.TabIndex = 28
        Me.B7.Text = "Başlık 7"
        Me.B7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B6
        '
        Me.B6.AutoSize = True
        Me.B6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B6.Location = New System.Drawing.Point(4, 320)
        Me.B6.Name = "B6"
        Me.B6.Size = New System.Drawing.Size(183, 22)
        Me.B6.TabIndex = 26
        Me.B6.Text = "Baslık 6"
        Me.B6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B5
        '
        Me.B5.AutoSize = True
        Me.B5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B5.Location = New System.Drawing.Point(4, 298)
        Me.B5.Name = "B5"
        Me.B5.Size = New System.Drawing.Size(183, 22)
        Me.B5.TabIndex = 24
        Me.B5.Text = "Başlık 5"
        Me.B5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B4
        '
        Me.B4.AutoSize = True
        Me.B4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B4.Location = New System.Drawing.Point(4, 276)
        Me.B4.Name = "B4"
        Me.B4.Size = New System.Drawing.Size(183, 22)
        Me.B4.TabIndex = 22
        Me.B4.Text = "Başlık 4"
        Me.B4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B3
        '
        Me.B3.AutoSize = True
        Me.B3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B3.Location = New System.Drawing.Point(4, 254)
        Me.B3.Name = "B3"
        Me.B3.Size = New System.Drawing.Size(183, 22)
        Me.B3.TabIndex = 22
        Me.B3.Text = "Baslık 3"
        Me.B3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B2
        '
        Me.B2.AutoSize = True
        Me.B2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B2.Location = New System.Drawing.Point(4, 232)
        Me.B2.Name = "B2"
        Me.B2.Size = New System.Drawing.Size(183, 22)
        Me.B2.TabIndex = 18
        Me.B2.Text = "Baslık 2"
        Me.B2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B1
        '
        Me.B1.AutoSize = True
        Me.B1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B1.Location = New System.Drawing.Point(4, 210)
        Me.B1.Name = "B1"
        Me.B1.Size = New System.Drawing.Size(183, 22)
        Me.B1.TabIndex = 16
        Me.B1.Text = "Başlık 1"
        Me.B1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PORT
        '
        Me.PORT.AutoSize = True
        Me.PORT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PORT.Location = New System.Drawing.Point(4, 166)
        Me.PORT.Name = "PORT"
        Me.PORT.Size = New System.Drawing.Size(183, 22)
        Me.PORT.TabIndex = 12
        Me.PORT.Text = "Port"
        Me.PORT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IP
        '
        Me.IP.AutoSize = True
        Me.IP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IP.Location = New System.Drawing.Point(4, 144)
        Me.IP.Name = "IP"
        Me.IP.Size = New System.Drawing.Size(183, 22)
        Me.IP.TabIndex = 10
        Me.IP.Text = "İp"
        Me.IP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ISYERI_NO
        '
        Me.ISYERI_NO.AutoSize = True
        Me.ISYERI_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISYERI_NO.Location = New System.Drawing.Point(4, 122)
        Me.ISYERI_NO.Name = "ISYERI_NO"
        Me.ISYERI_NO.Size = New System.Drawing.Size(183, 22)
        Me.ISYERI_NO.TabIndex = 8
        Me.ISYERI_NO.Text = "İşyeri terminal versiyon no"
        Me.ISYERI_NO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CIHAZ_MODEL
        '
        Me.CIHAZ_MODEL.AutoSize = True
        Me.CIHAZ_MODEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CIHAZ_MODEL.Location = New System.Drawing.Point(4, 100)
        Me.CIHAZ_MODEL.Name = "CIHAZ_MODEL"
        Me.CIHAZ_MODEL.Size = New System.Drawing.Size(183, 22)
        Me.CIHAZ_MODEL.TabIndex = 6
        Me.CIHAZ_MODEL.Text = "Cihaz modeli"
        Me.CIHAZ_MODEL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'YAZARKASA_SERINO
        '
        Me.YAZARKASA_SERINO.AutoSize = True
        Me.YAZARKASA_SERINO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YAZARKASA_SERINO.Location = New System.Drawing.Point(4, 78)
        Me.YAZARKASA_SERINO.Name = "YAZARKASA_SERINO"
        Me.YAZARKASA_SERINO.Size = New System.Drawing.Size(183, 22)
        Me.YAZARKASA_SERINO.TabIndex = 4
        Me.YAZARKASA_SERINO.Text = "Yazarkasa seri no"
        Me.YAZARKASA_SERINO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'YAZARKASA_MARKASI_lbl
        '
        Me.YAZARKASA_MARKASI_lbl.AutoSize = True
        Me.YAZARKASA_MARKASI_lbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YAZARKASA_MARKASI_lbl.Location = New System.Drawing.Point(4, 56)
        Me.YAZARKASA_MARKASI_lbl.Name = "YAZARKASA_MARKASI_lbl"
        Me.YAZARKASA_MARKASI_lbl.Size = New System.Drawing.Size(183, 22)
        Me.YAZARKASA_MARKASI_lbl.TabIndex = 2
        Me.YAZARKASA_MARKASI_lbl.Text = "Yazarkasa markası"
        Me.YAZARKASA_MARKASI_lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'itvnPanel
        '
        Me.itvnPanel.BackColor = System.Drawing.Color.White
        Me.itvnPanel.ColumnCount = 3
        Me.anaPanel.SetColumnSpan(Me.itvnPanel, 2)
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.itvnPanel.Controls.Add(Me.ISYERI_NO_txt, 0, 0)
        Me.itvnPanel.Controls.Add(Me.TERMINAL_NO_txt, 1, 0)
        Me.itvnPanel.Controls.Add(Me.VERSIYON_txt, 2, 0)
        Me.itvnPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.itvnPanel.Location = New System.Drawing.Point(190, 122)
        Me.itvnPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.itvnPanel.Name = "itvnPanel"
        Me.itvnPanel.RowCount = 1
        Me.itvnPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.itvnPanel.Size = New System.Drawing.Size(503, 22)
        Me.itvnPanel.TabIndex = 45
        '
        'ISYERI_NO_txt
        '
        Me.ISYERI_NO_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISYERI_NO_txt.Location = New System.Drawing.Point(0, 0)
        Me.ISYERI_NO_txt.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.ISYERI_NO_txt.Name = "ISYERI_NO_txt"
        Me.ISYERI_NO_txt.Size = New System.Drawing.Size(166, 20)
        Me.ISYERI_NO_txt.TabIndex = 0
        '
        'TERMINAL_NO_txt
        '
        Me.TERMINAL_NO_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TERMINAL_NO_txt.Location = New System.Drawing.Point(167, 0)
        Me.TERMINAL_NO_txt.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.TERMINAL_NO_txt.Name = "TERMINAL_NO_txt"
        Me.TERMINAL_NO_txt.Size = New System.Drawing.Size(166, 20)
        Me.TERMINAL_NO_txt.TabIndex = 1
        '
        'VERSIYON_txt
        '
        Me.VERSIYON_txt.Location = New System.Drawing.Point(334, 0)
        Me.VERSIYON_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.VERSIYON_txt.Name = "VERSIYON_txt"
        Me.VERSIYON_txt.Size = New System.Drawing.Size(141, 20)
        Me.VERSIYON_txt.TabIndex = 2
        '
        'YAZARKASA_SERINO_txt
        '
        Me.YAZARKASA_SERINO_txt.Location = New System.Drawing.Point(190, 78)
        Me.YAZARKASA_SERINO_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.YAZARKASA_SERINO_txt.Name = "YAZARKASA_SERINO_txt"
        Me.YAZARKASA_SERINO_txt.Size = New System.Drawing.Size(183, 20)
        Me.YAZARKASA_SERINO_txt.TabIndex = 48
        '
        'CIHAZ_MODEL_txt
        '
        Me.CIHAZ_MODEL_txt.Location = New System.Drawing.Point(190, 100)
        Me.CIHAZ_MODEL_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.CIHAZ_MODEL_txt.Name = "CIHAZ_MODEL_txt"
        Me.CIHAZ_MODEL_txt.Size = New System.Drawing.Size(183, 20)
        Me.CIHAZ_MODEL_txt.TabIndex = 49
        '
        'YAZARKASA_MARKASI
        '
        Me.YAZARKASA_MARKASI.Location = New System.Drawing.Point(190, 56)
        Me.YAZARKASA_MARKASI.Margin = New System.Windows.Forms.Padding(0)
        Me.YAZARKASA_MARKASI.Name = "YAZARKASA_MARKASI"
        Me.YAZARKASA_MARKASI.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YAZARKASA_MARKASI.Properties.Appearance.Options.UseFont = True
        Me.YAZARKASA_MARKASI.Properties.ReadOnly = True
        Me.YAZARKASA_MARKASI.Size = New System.Drawing.Size(183, 26)
        Me.YAZARKASA_MARKASI.TabIndex = 50
        '
        'PORT_txt
        '
        Me.PORT_txt.Location = New System.Drawing.Point(190, 166)
        Me.PORT_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.PORT_txt.Name = "PORT_txt"
        Me.PORT_txt.Size = New System.Drawing.Size(66, 20)
        Me.PORT_txt.TabIndex = 52
        '
        'B1_txt
        '
        Me.B1_txt.EditValue = ""
        Me.B1_txt.Location = New System.Drawing.Point(190, 210)
        Me.B1_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B1_txt.Name = "B1_txt"
        Me.B1_txt.Properties.MaxLength = 40
        Me.B1_txt.Size = New System.Drawing.Size(267, 20)
        Me.B1_txt.TabIndex = 53
        '
        'B2_txt
        '
        Me.B2_txt.EditValue = ""
        Me.B2_txt.Location = New System.Drawing.Point(190, 232)
        Me.B2_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B2_txt.Name = "B2_txt"
        Me.B2_txt.Properties.MaxLength = 40
        Me.B2_txt.Size = New System.Drawing.Size(267, 20)
        Me.B2_txt.TabIndex = 54
        '
        'B3_txt
        '
        Me.B3_txt.EditValue = ""
        Me.B3_txt.Location = New System.Drawing.Point(190, 254)
        Me.B3_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B3_txt.Name = "B3_txt"
        Me.B3_txt.Properties.MaxLength = 40
        Me.B3_txt.Size = New System.Drawing.Size(267, 20)
        Me.B3_txt.TabIndex = 55
        '
        'B4_txt
        '
        Me.B4_txt.EditValue = ""
        Me.B4_txt.Location = New System.Drawing.Point(190, 276)
        Me.B4_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B4_txt.Name = "B4_txt"
        Me.B4_txt.Properties.MaxLength = 40
        Me.B4_txt.Size = New System.Drawing.Size(267, 20)
        Me.B4_txt.TabIndex = 56
        '
        'B5_txt
        '
        Me.B5_txt.EditValue = ""
        Me.B5_txt.Location = New System.Drawing.Point(190, 298)
        Me.B5_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B5_txt.Name = "B5_txt"
        Me.B5_txt.Properties.MaxLength = 40
        Me.B5_txt.Size = New System.Drawing.Size(267, 20)
        Me.B5_txt.TabIndex = 57
        '
        'B6_txt
        '
        Me.B6_txt.EditValue = ""
        Me.B6_txt.Location = New System.Drawing.Point(190, 320)
        Me.B6_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B6_txt.Name = "B6_txt"
        Me.B6_txt.Properties.MaxLength = 40
        Me.B6_txt.Size = New System.Drawing.Size(267, 20)
        Me.B6_txt.TabIndex = 58
        '
        'B7_txt
        '
        Me.B7_txt.EditValue = ""
        Me.B7_txt.Location = New System.Drawing.Point(190, 342)
        Me.B7_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B7_txt.Name = "B7_txt"
        Me.B7_txt.Properties.MaxLength = 40
        Me.B7_txt.Size = New System.Drawing.Size(267, 20)
        Me.B7_txt.TabIndex = 59
        '
        'B8_txt
        '
        Me.B8_txt.EditValue = ""
        Me.B8_txt.Location = New System.Drawing.Point(190, 364)
        Me.B8_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B8_txt.Name = "B8_txt"
        Me.B8_txt.Properties.MaxLength = 40
        Me.B8_txt.Size = New System.Drawing.Size(267, 20)
        Me.B8_txt.TabIndex = 60
        '
        'B9_txt
        '
        Me.B9_txt.EditValue = ""
        Me.B9_txt.Location = New System.Drawing.Point(190, 386)
        Me.B9_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B9_txt.Name = "B9_txt"
        Me.B9_txt.Properties.MaxLength = 40
        Me.B9_txt.Size = New System.Drawing.Size(267, 20)
        Me.B9_txt.TabIndex = 61
        '
        'AB1_txt
        '
        Me.AB1_txt.EditValue = ""
        Me.AB1_txt.Location = New System.Drawing.Point(190, 409)
        Me.AB1_txt.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.AB1_txt.Name = "AB1_txt"
        Me.AB1_txt.Size = New System.Drawing.Size(267, 20)
        Me.AB1_txt.TabIndex = 62
        '
        'IP_PANEL
        '
        Me.IP_PANEL.BackColor = System.Drawing.Color.White
        Me.IP_PANEL.ColumnCount = 3
        Me.anaPanel.SetColumnSpan(Me.IP_PANEL, 2)
        Me.IP_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.IP_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.IP_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.IP_PANEL.Controls.Add(Me.IP_txt, 0, 2)
        Me.IP_PANEL.Controls.Add(Me.MAC_txt, 1, 2)
        Me.IP_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IP_PANEL.Location = New System.Drawing.Point(190, 144)
        Me.IP_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.IP_PANEL.Name = "IP_PANEL"
        Me.IP_PANEL.RowCount = 3
        Me.IP_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.IP_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.IP_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.IP_PANEL.Size = New System.Drawing.Size(503, 22)
        Me.IP_PANEL.TabIndex = 64
        '
        'IP_txt
        '
        Me.IP_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IP_txt.Location = New System.Drawing.Point(0, 2)
        Me.IP_txt.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.IP_txt.Name = "IP_txt"
        Me.IP_txt.Size = New System.Drawing.Size(166, 20)
        Me.IP_txt.TabIndex = 51
        '
        'MAC_txt
        '
        Me.MAC_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MAC_txt.Location = New System.Drawing.Point(167, 2)
        Me.MAC_txt.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MAC_txt.Name = "MAC_txt"
        Me.MAC_txt.Size = New System.Drawing.Size(166, 20)
        Me.MAC_txt.TabIndex = 52
        '
        'butonPanel
        '
        Me.butonPanel.BackColor = System.Drawing.Color.White
        Me.butonPanel.ColumnCount = 4
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.Controls.Add(Me.Kaydet, 1, 0)
        Me.butonPanel.Controls.Add(Me.Eslestir, 2, 0)
        Me.butonPanel.Controls.Add(Me.AyarYukle, 3, 0)
        Me.butonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butonPanel.Location = New System.Drawing.Point(190, 562)
        Me.butonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.butonPanel.Name = "butonPanel"
        Me.butonPanel.RowCount = 1
        Me.butonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.butonPanel.Size = New System.Drawing.Size(267, 30)
        Me.butonPanel.TabIndex = 65
        '
        'Kaydet
        '
        Me.Kaydet.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Kaydet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Kaydet.FlatAppearance.BorderSize = 0
        Me.Kaydet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Kaydet.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Kaydet.ForeColor = System.Drawing.Color.White
        Me.Kaydet.Location = New System.Drawing.Point(66, 1)
        Me.Kaydet.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.Kaydet.Name = "Kaydet"
        Me.Kaydet.Size = New System.Drawing.Size(65, 29)
        Me.Kaydet.TabIndex = 0
        Me.Kaydet.Text = "Kaydet"
        Me.Kaydet.UseVisualStyleBackColor = False
        '
        'Eslestir
        '
        Me.Eslestir.BackColor = System.Drawing.Color.Sienna
        Me.Eslestir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Eslestir.FlatAppearance.BorderSize = 0
        Me.Eslestir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Eslestir.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Eslestir.ForeColor = System.Drawing.Color.White
        Me.Eslestir.Location = New System.Drawing.Point(132, 1)
        Me.Eslestir.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.Eslestir.Name = "Eslestir"
        Me.Eslestir.Size = New System.Drawing.Size(65, 29)
        Me.Eslestir.TabIndex = 1
        Me.Eslestir.Text = "Eşleştir"
        Me.Eslestir.UseVisualStyleBackColor = False
        '
        'AyarYukle
        '
        Me.AyarYukle.BackColor = System.Drawing.Color.CornflowerBlue
        Me.AyarYukle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AyarYukle.FlatAppearance.BorderSize = 0
        Me.AyarYukle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AyarYukle.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AyarYukle.ForeColor = System.Drawing.Color.White
        Me.AyarYukle.Location = New System.Drawing.Point(198, 1)
        Me.AyarYukle.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.AyarYukle.Name = "AyarYukle"
        Me.AyarYukle.Size = New System.Drawing.Size(68, 29)
        Me.AyarYukle.TabIndex = 2
        Me.AyarYukle.Text = "Ayar yükle"
        Me.AyarYukle.UseVisualStyleBackColor = False
        '
        'YemekCekiPanel
        '
        Me.anaPanel.SetColumnSpan(Me.YemekCekiPanel, 2)
        Me.YemekCekiPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YemekCekiPanel.Enabled = False
        Me.YemekCekiPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.YemekCekiPanel.Location = New System.Drawing.Point(193, 433)
        Me.YemekCekiPanel.Name = "YemekCekiPanel"
        Me.YemekCekiPanel.Size = New System.Drawing.Size(497, 126)
        Me.YemekCekiPanel.TabIndex = 66
        '
        'yemekCekiUygulamalari
        '
        Me.yemekCekiUygulamalari.AutoSize = True
        Me.yemekCekiUygulamalari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.yemekCekiUygulamalari.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.yemekCekiUygulamalari.Location = New System.Drawing.Point(4, 430)
        Me.yemekCekiUygulamalari.Name = "yemekCekiUygulamalari"
        Me.yemekCekiUygulamalari.Size = New System.Drawing.Size(183, 132)
        Me.yemekCekiUygulamalari.TabIndex = 67
        Me.yemekCekiUygulamalari.Text = "Kasada yüklü yemek çeki uygulamalari"
        Me.yemekCekiUygulamalari.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.yemekCekiUygulamalari.Visible = False
        '
        'AB2_txt
        '
        Me.AB2_txt.EditValue = ""
        Me.AB2_txt.Location = New System.Drawing.Point(457, 409)
        Me.AB2_txt.Margin = New System.Windows.Forms.Padding(0, 1, 5, 0)
        Me.AB2_txt.Name = "AB2_txt"
        Me.AB2_txt.Size = New System.Drawing.Size(231, 20)
        Me.AB2_txt.TabIndex = 63
        '
        'BANKA_VARMI_txt
        '
        Me.BANKA_VARMI_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BANKA_VARMI_txt.Location = New System.Drawing.Point(190, 188)
        Me.BANKA_VARMI_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.BANKA_VARMI_txt.Name = "BANKA_VARMI_txt"
        Me.BANKA_VARMI_txt.Properties.Caption = "Kasada banka yüklümü"
        Me.BANKA_VARMI_txt.Size = New System.Drawing.Size(267, 22)
        Me.BANKA_VARMI_txt.TabIndex = 46
        '
        'KASADAN_BARKOD_YAZDIR_txt
        '
        Me.KASADAN_BARKOD_YAZDIR_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KASADAN_BARKOD_YAZDIR_txt.Location = New System.Drawing.Point(457, 166)
        Me.KASADAN_BARKOD_YAZDIR_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.KASADAN_BARKOD_YAZDIR_txt.Name = "KASADAN_BARKOD_YAZDIR_txt"
        Me.KASADAN_BARKOD_YAZDIR_txt.Properties.Caption = "Barkod yazdır"
        Me.KASADAN_BARKOD_YAZDIR_txt.Size = New System.Drawing.Size(236, 22)
        Me.KASADAN_BARKOD_YAZDIR_txt.TabIndex = 47
        '
        'YEMEK_CEKI
        '
        Me.YEMEK_CEKI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YEMEK_CEKI.Location = New System.Drawing.Point(457, 188)
        Me.YEMEK_CEKI.Margin = New System.Windows.Forms.Padding(0)
        Me.YEMEK_CEKI.Name = "YEMEK_CEKI"
        Me.YEMEK_CEKI.Properties.Caption = "Yemek çeki yüklü"
        Me.YEMEK_CEKI.Size = New System.Drawing.Size(236, 22)
        Me.YEMEK_CEKI.TabIndex = 49
        Me.YEMEK_CEKI.Visible = False
        '
        'TEK_SATIR
        '
        Me.TEK_SATIR.Location = New System.Drawing.Point(1, 188)
        Me.TEK_SATIR.Margin = New System.Windows.Forms.Padding(0)
        Me.TEK_SATIR.Name = "TEK_SATIR"
        Me.TEK_SATIR.Properties.Caption = "Tek satır"
        Me.TEK_SATIR.Size = New System.Drawing.Size(160, 19)
        Me.TEK_SATIR.TabIndex = 69
        Me.TEK_SATIR.Tag = "TEK_SATIR"
        Me.TEK_SATIR.Visible = False
        '
        'DEVAMLI_DEPARTMAN_SAT_txt
        '
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Location = New System.Drawing.Point(457, 210)
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Name = "DEVAMLI_DEPARTMAN_SAT_txt"
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Properties.Caption = "Devamlı departman olarak sat"
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Size = New System.Drawing.Size(236, 22)
        Me.DEVAMLI_DEPARTMAN_SAT_txt.TabIndex = 48
        '
        '_KASIYER_ID
        '
        Me._KASIYER_ID.Dock = System.Windows.Forms.DockStyle.Fill
        Me._KASIYER_ID.Location = New System.Drawing.Point(467, 255)
        Me._KASIYER_ID.Margin = New System.Windows.Forms.Padding(10, 1, 5, 0)
        Me._KASIYER_ID.Name = "_KASIYER_ID"
        Me._KASIYER_ID.Size = New System.Drawing.Size(221, 20)
        Me._KASIYER_ID.TabIndex = 71
        Me._KASIYER_ID.Tag = "4"
        Me._KASIYER_ID.Visible = False
        '
        '_KASIYER_AD
        '
        Me._KASIYER_AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me._KASIYER_AD.Location = New System.Drawing.Point(467, 299)
        Me._KASIYER_AD.Margin = New System.Windows.Forms.Padding(10, 1, 5, 0)
        Me._KASIYER_AD.Name = "_KASIYER_AD"
        Me._KASIYER_AD.Size = New System.Drawing.Size(221, 20)
        Me._KASIYER_AD.TabIndex = 70
        Me._KASIYER_AD.Tag = "30"
        Me._KASIYER_AD.Visible = False
        '
        '_KASIYER_SIFRE
        '
        Me._KASIYER_SIFRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me._KASIYER_SIFRE.Location = New System.Drawing.Point(467, 343)
        Me._KASIYER_SIFRE.Margin = New System.Windows.Forms.Padding(10, 1, 5, 0)
        Me._KASIYER_SIFRE.Name = "_KASIYER_SIFRE"
        Me._KASIYER_SIFRE.Size = New System.Drawing.Size(221, 20)
        Me._KASIYER_SIFRE.TabIndex = 72
        Me._KASIYER_SIFRE.Tag = "5"
        Me._KASIYER_SIFRE.Visible = False
        '
        '_KASIYER_SUPER_SIFRE
        '
        Me._KASIYER_SUPER_SIFRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me._KASIYER_SUPER_SIFRE.Location = New System.Drawing.Point(467, 387)
        Me._KASIYER_SUPER_SIFRE.Margin = New System.Windows.Forms.Padding(10, 1, 5, 3)
        Me._KASIYER_SUPER_SIFRE.Name = "_KASIYER_SUPER_SIFRE"
        Me._KASIYER_SUPER_SIFRE.Size = New System.Drawing.Size(221, 20)
        Me._KASIYER_SUPER_SIFRE.TabIndex = 73
        Me._KASIYER_SUPER_SIFRE.Tag = "5"
        Me._KASIYER_SUPER_SIFRE.Visible = False
        '
        '_LKASIYER_ID
        '
        Me._LKASIYER_ID.AutoSize = True
        Me._LKASIYER_ID.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LKASIYER_ID.Location = New System.Drawing.Point(460, 232)
        Me._LKASIYER_ID.Name = "_LKASIYER_ID"
        Me._LKASIYER_ID.Size = New System.Drawing.Size(230, 22)
        Me._LKASIYER_ID.TabIndex = 74
        Me._LKASIYER_ID.Text = "Kasiyer No"
        Me._LKASIYER_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._LKASIYER_ID.Visible = False
        '
        '_LKASIYER_AD
        '
        Me._LKASIYER_AD.AutoSize = True
        Me._LKASIYER_AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LKASIYER_AD.Location = New System.Drawing.Point(460, 276)
        Me._LKASIYER_AD.Name = "_LKASIYER_AD"
        Me._LKASIYER_AD.Size = New System.Drawing.Size(230, 22)
        Me._LKASIYER_AD.TabIndex = 75
        Me._LKASIYER_AD.Text = "Kasiyer Ad"
        Me._LKASIYER_AD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._LKASIYER_AD.Visible = False
        '
        '_LKASIYER_SIFRE
        '
        Me._LKASIYER_SIFRE.AutoSize = True
        Me._LKASIYER_SIFRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LKASIYER_SIFRE.Location = New System.Drawing.Point(460, 320)
        Me._LKASIYER_SIFRE.Name = "_LKASIYER_SIFRE"
        Me._LKASIYER_SIFRE.Size = New System.Drawing.Size(230, 22)
        Me._LKASIYER_SIFRE.TabIndex = 76
        Me._LKASIYER_SIFRE.Text = "Kasiyer   şifre"
        Me._LKASIYER_SIFRE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._LKASIYER_SIFRE.Visible = False
        '
        '_LKASIYER_SUPER_SIFRE
        '
        Me._LKASIYER_SUPER_SIFRE.AutoSize = True
        Me._LKASIYER_SUPER_SIFRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LKASIYER_SUPER_SIFRE.Location = New System.Drawing.Point(460, 364)
        Me._LKASIYER_SUPER_SIFRE.Name = "_LKASIYER_SUPER_SIFRE"
        Me._LKASIYER_SUPER_SIFRE.Size = New System.Drawing.Size(230, 22)
        Me._LKASIYER_SUPER_SIFRE.TabIndex = 77
        Me._LKASIYER_SUPER_SIFRE.Text = "Kasiyer süper şifre"
        Me._LKASIYER_SUPER_SIFRE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._LKASIYER_SUPER_SIFRE.Visible = False
        '
        'CihazTanimi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 594)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "CihazTanimi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.ustPanel.ResumeLayout(False)
        Me.itvnPanel.ResumeLayout(False)
        CType(Me.ISYERI_NO_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERMINAL_NO_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERSIYON_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YAZARKASA_SERINO_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CIHAZ_MODEL_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YAZARKASA_MARKASI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PORT_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B4_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B7_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B8_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B9_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AB1_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IP_PANEL.ResumeLayout(False)
        CType(Me.IP_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAC_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.butonPanel.ResumeLayout(False)
        CType(Me.AB2_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANKA_VARMI_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KASADAN_BARKOD_YAZDIR_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YEMEK_CEKI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEK_SATIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEVAMLI_DEPARTMAN_SAT_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._KASIYER_ID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._KASIYER_AD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._KASIYER_SIFRE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._KASIYER_SUPER_SIFRE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents anaPanel As MyTableLayoutPanel
    Friend WithEvents AB1 As Label
    Friend WithEvents B9 As Label
    Friend WithEvents B8 As Label
    Friend WithEvents B7 As Label
    Friend WithEvents B6 As Label
    Friend WithEvents B5 As Label
    Friend WithEvents B4 As Label
    Friend WithEvents B3 As Label
    Friend WithEvents B2 As Label
    Friend WithEvents B1 As Label
    Friend WithEvents PORT As Label
    Friend WithEvents IP As Label
    Friend WithEvents ISYERI_NO As Label
    Friend WithEvents CIHAZ_MODEL As Label
    Friend WithEvents YAZARKASA_SERINO As Label
    Friend WithEvents YAZARKASA_MARKASI_lbl As Label
    Friend WithEvents itvnPanel As MyTableLayoutPanel
    Friend WithEvents ISYERI_NO_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TERMINAL_NO_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents VERSIYON_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BANKA_VARMI_txt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents KASADAN_BARKOD_YAZDIR_txt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents DEVAMLI_DEPARTMAN_SAT_txt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents YAZARKASA_SERINO_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CIHAZ_MODEL_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents YAZARKASA_MARKASI As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IP_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PORT_txt As MyText
    Friend WithEvents B1_txt As MyText
    Friend WithEvents B2_txt As MyText
    Friend WithEvents B3_txt As MyText
    Friend WithEvents B4_txt As MyText
    Friend WithEvents B5_txt As MyText
    Friend WithEvents B6_txt As MyText
    Friend WithEvents B7_txt As MyText
    Friend WithEvents B8_txt As MyText
    Friend WithEvents B9_txt As MyText
    Friend WithEvents AB1_txt As MyText
    Friend WithEvents IP_PANEL As MyTableLayoutPanel
    Friend WithEvents MAC_txt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AB2_txt As MyText
    Friend WithEvents butonPanel As MyTableLayoutPanel
    Friend WithEvents Kaydet As Windows.Forms.Button
    Friend WithEvents Eslestir As Windows.Forms.Button
    Friend WithEvents AyarYukle As Windows.Forms.Button
    Friend WithEvents Kapat As Windows.Forms.Button
    Friend WithEvents YemekCekiPanel As MyFlowLayoutPanel
    Friend WithEvents yemekCekiUygulamalari As Windows.Forms.Label
    Friend WithEvents ustPanel As MyTableLayoutPanel
    Friend WithEvents YEMEK_CEKI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents AD As MyBaslik
    Friend WithEvents TEK_SATIR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents _KASIYER_AD As MyText
    Friend WithEvents _KASIYER_ID As MyText
    Friend WithEvents _KASIYER_SIFRE As MyText
    Friend WithEvents _KASIYER_SUPER_SIFRE As MyText
    Friend WithEvents _LKASIYER_ID As Label
    Friend WithEvents _LKASIYER_AD As Label
    Friend WithEvents _LKASIYER_SIFRE As Label
    Friend WithEvents _LKASIYER_SUPER_SIFRE As Label
End Class
