<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CihazTanimi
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
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.AB2 = New System.Windows.Forms.Label()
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
        Me.AD = New System.Windows.Forms.Label()
        Me.itvnPanel = New P_POS.MyTableLayoutPanel()
        Me.ISYERI_NO_txt = New DevExpress.XtraEditors.TextEdit()
        Me.TERMINAL_NO_txt = New DevExpress.XtraEditors.TextEdit()
        Me.VERSIYON_txt = New DevExpress.XtraEditors.TextEdit()
        Me.checkPanel = New P_POS.MyTableLayoutPanel()
        Me.BANKA_VARMI_txt = New DevExpress.XtraEditors.CheckEdit()
        Me.KASADAN_BARKOD_YAZDIR_txt = New DevExpress.XtraEditors.CheckEdit()
        Me.DEVAMLI_DEPARTMAN_SAT_txt = New DevExpress.XtraEditors.CheckEdit()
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
        Me.AB2_txt = New P_POS.MyText()
        Me.IP_PANEL = New P_POS.MyTableLayoutPanel()
        Me.IP_txt = New DevExpress.XtraEditors.TextEdit()
        Me.MAC_txt = New DevExpress.XtraEditors.TextEdit()
        Me.butonPanel = New P_POS.MyTableLayoutPanel()
        Me.Kaydet = New System.Windows.Forms.Button()
        Me.Eslestir = New System.Windows.Forms.Button()
        Me.AyarYukle = New System.Windows.Forms.Button()
        Me.Kapat = New System.Windows.Forms.Button()
        Me.YemekCekiPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.yemekCekiUygulamalari = New System.Windows.Forms.Label()
        Me.anaPanel.SuspendLayout()
        Me.itvnPanel.SuspendLayout()
        CType(Me.ISYERI_NO_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERMINAL_NO_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERSIYON_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.checkPanel.SuspendLayout()
        CType(Me.BANKA_VARMI_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KASADAN_BARKOD_YAZDIR_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEVAMLI_DEPARTMAN_SAT_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.AB2_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IP_PANEL.SuspendLayout()
        CType(Me.IP_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAC_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.butonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 2
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 189.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.AB2, 0, 18)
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
        Me.anaPanel.Controls.Add(Me.AD, 0, 0)
        Me.anaPanel.Controls.Add(Me.itvnPanel, 1, 4)
        Me.anaPanel.Controls.Add(Me.checkPanel, 1, 7)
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
        Me.anaPanel.Controls.Add(Me.AB2_txt, 1, 18)
        Me.anaPanel.Controls.Add(Me.IP_PANEL, 1, 5)
        Me.anaPanel.Controls.Add(Me.butonPanel, 1, 20)
        Me.anaPanel.Controls.Add(Me.YemekCekiPanel, 1, 19)
        Me.anaPanel.Controls.Add(Me.yemekCekiUygulamalari, 0, 19)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Margin = New System.Windows.Forms.Padding(20)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.anaPanel.RowCount = 22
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
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.anaPanel.Size = New System.Drawing.Size(700, 600)
        Me.anaPanel.TabIndex = 0
        '
        'AB2
        '
        Me.AB2.AutoSize = True
        Me.AB2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AB2.Location = New System.Drawing.Point(13, 406)
        Me.AB2.Name = "AB2"
        Me.AB2.Size = New System.Drawing.Size(183, 22)
        Me.AB2.TabIndex = 36
        Me.AB2.Text = "Alt başlık 2"
        Me.AB2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AB1
        '
        Me.AB1.AutoSize = True
        Me.AB1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AB1.Location = New System.Drawing.Point(13, 384)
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
        Me.B9.Location = New System.Drawing.Point(13, 362)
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
        Me.B8.Location = New System.Drawing.Point(13, 340)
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
        Me.B7.Location = New System.Drawing.Point(13, 318)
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
        Me.B6.Location = New System.Drawing.Point(13, 296)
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
        Me.B5.Location = New System.Drawing.Point(13, 274)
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
        Me.B4.Location = New System.Drawing.Point(13, 252)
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
        Me.B3.Location = New System.Drawing.Point(13, 230)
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
        Me.B2.Location = New System.Drawing.Point(13, 208)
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
        Me.B1.Location = New System.Drawing.Point(13, 186)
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
        Me.PORT.Location = New System.Drawing.Point(13, 142)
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
        Me.IP.Location = New System.Drawing.Point(13, 120)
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
        Me.ISYERI_NO.Location = New System.Drawing.Point(13, 98)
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
        Me.CIHAZ_MODEL.Location = New System.Drawing.Point(13, 76)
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
        Me.YAZARKASA_SERINO.Location = New System.Drawing.Point(13, 54)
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
        Me.YAZARKASA_MARKASI_lbl.Location = New System.Drawing.Point(13, 32)
        Me.YAZARKASA_MARKASI_lbl.Name = "YAZARKASA_MARKASI_lbl"
        Me.YAZARKASA_MARKASI_lbl.Size = New System.Drawing.Size(183, 22)
        Me.YAZARKASA_MARKASI_lbl.TabIndex = 2
        Me.YAZARKASA_MARKASI_lbl.Text = "Yazarkasa markası"
        Me.YAZARKASA_MARKASI_lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AD
        '
        Me.AD.AutoSize = True
        Me.anaPanel.SetColumnSpan(Me.AD, 2)
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Location = New System.Drawing.Point(200, 10)
        Me.AD.Margin = New System.Windows.Forms.Padding(190, 0, 3, 0)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(487, 22)
        Me.AD.TabIndex = 0
        Me.AD.Text = "Bilgisayar Adi"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'itvnPanel
        '
        Me.itvnPanel.BackColor = System.Drawing.Color.White
        Me.itvnPanel.ColumnCount = 3
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.itvnPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.itvnPanel.Controls.Add(Me.ISYERI_NO_txt, 0, 0)
        Me.itvnPanel.Controls.Add(Me.TERMINAL_NO_txt, 1, 0)
        Me.itvnPanel.Controls.Add(Me.VERSIYON_txt, 2, 0)
        Me.itvnPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.itvnPanel.Location = New System.Drawing.Point(199, 98)
        Me.itvnPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.itvnPanel.Name = "itvnPanel"
        Me.itvnPanel.RowCount = 1
        Me.itvnPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.itvnPanel.Size = New System.Drawing.Size(491, 22)
        Me.itvnPanel.TabIndex = 45
        '
        'ISYERI_NO_txt
        '
        Me.ISYERI_NO_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISYERI_NO_txt.Location = New System.Drawing.Point(0, 0)
        Me.ISYERI_NO_txt.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.ISYERI_NO_txt.Name = "ISYERI_NO_txt"
        Me.ISYERI_NO_txt.Size = New System.Drawing.Size(162, 20)
        Me.ISYERI_NO_txt.TabIndex = 0
        '
        'TERMINAL_NO_txt
        '
        Me.TERMINAL_NO_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TERMINAL_NO_txt.Location = New System.Drawing.Point(163, 0)
        Me.TERMINAL_NO_txt.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.TERMINAL_NO_txt.Name = "TERMINAL_NO_txt"
        Me.TERMINAL_NO_txt.Size = New System.Drawing.Size(162, 20)
        Me.TERMINAL_NO_txt.TabIndex = 1
        '
        'VERSIYON_txt
        '
        Me.VERSIYON_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VERSIYON_txt.Location = New System.Drawing.Point(326, 0)
        Me.VERSIYON_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.VERSIYON_txt.Name = "VERSIYON_txt"
        Me.VERSIYON_txt.Size = New System.Drawing.Size(165, 20)
        Me.VERSIYON_txt.TabIndex = 2
        '
        'checkPanel
        '
        Me.checkPanel.BackColor = System.Drawing.Color.White
        Me.checkPanel.ColumnCount = 3
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.checkPanel.Controls.Add(Me.BANKA_VARMI_txt, 0, 0)
        Me.checkPanel.Controls.Add(Me.KASADAN_BARKOD_YAZDIR_txt, 1, 0)
        Me.checkPanel.Controls.Add(Me.DEVAMLI_DEPARTMAN_SAT_txt, 2, 0)
        Me.checkPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.checkPanel.Location = New System.Drawing.Point(199, 164)
        Me.checkPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.checkPanel.Name = "checkPanel"
        Me.checkPanel.RowCount = 1
        Me.checkPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.checkPanel.Size = New System.Drawing.Size(491, 22)
        Me.checkPanel.TabIndex = 47
        '
        'BANKA_VARMI_txt
        '
        Me.BANKA_VARMI_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BANKA_VARMI_txt.Location = New System.Drawing.Point(0, 0)
        Me.BANKA_VARMI_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.BANKA_VARMI_txt.Name = "BANKA_VARMI_txt"
        Me.BANKA_VARMI_txt.Properties.Caption = "Kasada banka yüklümü"
        Me.BANKA_VARMI_txt.Size = New System.Drawing.Size(163, 22)
        Me.BANKA_VARMI_txt.TabIndex = 46
        '
        'KASADAN_BARKOD_YAZDIR_txt
        '
        Me.KASADAN_BARKOD_YAZDIR_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KASADAN_BARKOD_YAZDIR_txt.Location = New System.Drawing.Point(163, 0)
        Me.KASADAN_BARKOD_YAZDIR_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.KASADAN_BARKOD_YAZDIR_txt.Name = "KASADAN_BARKOD_YAZDIR_txt"
        Me.KASADAN_BARKOD_YAZDIR_txt.Properties.Caption = "Barkod yazdır"
        Me.KASADAN_BARKOD_YAZDIR_txt.Size = New System.Drawing.Size(163, 22)
        Me.KASADAN_BARKOD_YAZDIR_txt.TabIndex = 47
        '
        'DEVAMLI_DEPARTMAN_SAT_txt
        '
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Location = New System.Drawing.Point(326, 0)
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Name = "DEVAMLI_DEPARTMAN_SAT_txt"
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Properties.Caption = "Devamlı departman olarak sat"
        Me.DEVAMLI_DEPARTMAN_SAT_txt.Size = New System.Drawing.Size(165, 22)
        Me.DEVAMLI_DEPARTMAN_SAT_txt.TabIndex = 48
        '
        'YAZARKASA_SERINO_txt
        '
        Me.YAZARKASA_SERINO_txt.Location = New System.Drawing.Point(199, 54)
        Me.YAZARKASA_SERINO_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.YAZARKASA_SERINO_txt.Name = "YAZARKASA_SERINO_txt"
        Me.YAZARKASA_SERINO_txt.Size = New System.Drawing.Size(183, 20)
        Me.YAZARKASA_SERINO_txt.TabIndex = 48
        '
        'CIHAZ_MODEL_txt
        '
        Me.CIHAZ_MODEL_txt.Location = New System.Drawing.Point(199, 76)
        Me.CIHAZ_MODEL_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.CIHAZ_MODEL_txt.Name = "CIHAZ_MODEL_txt"
        Me.CIHAZ_MODEL_txt.Size = New System.Drawing.Size(183, 20)
        Me.CIHAZ_MODEL_txt.TabIndex = 49
        '
        'YAZARKASA_MARKASI
        '
        Me.YAZARKASA_MARKASI.Location = New System.Drawing.Point(199, 32)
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
        Me.PORT_txt.Location = New System.Drawing.Point(199, 142)
        Me.PORT_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.PORT_txt.Name = "PORT_txt"
        Me.PORT_txt.Size = New System.Drawing.Size(66, 20)
        Me.PORT_txt.TabIndex = 52
        '
        'B1_txt
        '
        Me.B1_txt.EditValue = ""
        Me.B1_txt.Location = New System.Drawing.Point(199, 186)
        Me.B1_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B1_txt.Name = "B1_txt"
        Me.B1_txt.Properties.MaxLength = 40
        Me.B1_txt.Size = New System.Drawing.Size(270, 20)
        Me.B1_txt.TabIndex = 53
        '
        'B2_txt
        '
        Me.B2_txt.EditValue = ""
        Me.B2_txt.Location = New System.Drawing.Point(199, 208)
        Me.B2_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B2_txt.Name = "B2_txt"
        Me.B2_txt.Properties.MaxLength = 40
        Me.B2_txt.Size = New System.Drawing.Size(270, 20)
        Me.B2_txt.TabIndex = 54
        '
        'B3_txt
        '
        Me.B3_txt.EditValue = ""
        Me.B3_txt.Location = New System.Drawing.Point(199, 230)
        Me.B3_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B3_txt.Name = "B3_txt"
        Me.B3_txt.Properties.MaxLength = 40
        Me.B3_txt.Size = New System.Drawing.Size(270, 20)
        Me.B3_txt.TabIndex = 55
        '
        'B4_txt
        '
        Me.B4_txt.EditValue = ""
        Me.B4_txt.Location = New System.Drawing.Point(199, 252)
        Me.B4_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B4_txt.Name = "B4_txt"
        Me.B4_txt.Properties.MaxLength = 40
        Me.B4_txt.Size = New System.Drawing.Size(270, 20)
        Me.B4_txt.TabIndex = 56
        '
        'B5_txt
        '
        Me.B5_txt.EditValue = ""
        Me.B5_txt.Location = New System.Drawing.Point(199, 274)
        Me.B5_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B5_txt.Name = "B5_txt"
        Me.B5_txt.Properties.MaxLength = 40
        Me.B5_txt.Size = New System.Drawing.Size(270, 20)
        Me.B5_txt.TabIndex = 57
        '
        'B6_txt
        '
        Me.B6_txt.EditValue = ""
        Me.B6_txt.Location = New System.Drawing.Point(199, 296)
        Me.B6_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B6_txt.Name = "B6_txt"
        Me.B6_txt.Properties.MaxLength = 40
        Me.B6_txt.Size = New System.Drawing.Size(270, 20)
        Me.B6_txt.TabIndex = 58
        '
        'B7_txt
        '
        Me.B7_txt.EditValue = ""
        Me.B7_txt.Location = New System.Drawing.Point(199, 318)
        Me.B7_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B7_txt.Name = "B7_txt"
        Me.B7_txt.Properties.MaxLength = 40
        Me.B7_txt.Size = New System.Drawing.Size(270, 20)
        Me.B7_txt.TabIndex = 59
        '
        'B8_txt
        '
        Me.B8_txt.EditValue = ""
        Me.B8_txt.Location = New System.Drawing.Point(199, 340)
        Me.B8_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B8_txt.Name = "B8_txt"
        Me.B8_txt.Properties.MaxLength = 40
        Me.B8_txt.Size = New System.Drawing.Size(270, 20)
        Me.B8_txt.TabIndex = 60
        '
        'B9_txt
        '
        Me.B9_txt.EditValue = ""
        Me.B9_txt.Location = New System.Drawing.Point(199, 362)
        Me.B9_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.B9_txt.Name = "B9_txt"
        Me.B9_txt.Properties.MaxLength = 40
        Me.B9_txt.Size = New System.Drawing.Size(270, 20)
        Me.B9_txt.TabIndex = 61
        '
        'AB1_txt
        '
        Me.AB1_txt.EditValue = ""
        Me.AB1_txt.Location = New System.Drawing.Point(199, 384)
        Me.AB1_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.AB1_txt.Name = "AB1_txt"
        Me.AB1_txt.Properties.MaxLength = 40
        Me.AB1_txt.Size = New System.Drawing.Size(270, 20)
        Me.AB1_txt.TabIndex = 62
        '
        'AB2_txt
        '
        Me.AB2_txt.EditValue = ""
        Me.AB2_txt.Location = New System.Drawing.Point(199, 406)
        Me.AB2_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.AB2_txt.Name = "AB2_txt"
        Me.AB2_txt.Properties.MaxLength = 40
        Me.AB2_txt.Size = New System.Drawing.Size(270, 20)
        Me.AB2_txt.TabIndex = 63
        '
        'IP_PANEL
        '
        Me.IP_PANEL.BackColor = System.Drawing.Color.White
        Me.IP_PANEL.ColumnCount = 3
        Me.IP_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.IP_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.IP_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.IP_PANEL.Controls.Add(Me.IP_txt, 0, 2)
        Me.IP_PANEL.Controls.Add(Me.MAC_txt, 1, 2)
        Me.IP_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IP_PANEL.Location = New System.Drawing.Point(199, 120)
        Me.IP_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.IP_PANEL.Name = "IP_PANEL"
        Me.IP_PANEL.RowCount = 3
        Me.IP_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.IP_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.IP_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.IP_PANEL.Size = New System.Drawing.Size(491, 22)
        Me.IP_PANEL.TabIndex = 64
        '
        'IP_txt
        '
        Me.IP_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IP_txt.Location = New System.Drawing.Point(0, 2)
        Me.IP_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.IP_txt.Name = "IP_txt"
        Me.IP_txt.Size = New System.Drawing.Size(163, 20)
        Me.IP_txt.TabIndex = 51
        '
        'MAC_txt
        '
        Me.MAC_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MAC_txt.Location = New System.Drawing.Point(163, 2)
        Me.MAC_txt.Margin = New System.Windows.Forms.Padding(0)
        Me.MAC_txt.Name = "MAC_txt"
        Me.MAC_txt.Size = New System.Drawing.Size(163, 20)
        Me.MAC_txt.TabIndex = 52
        '
        'butonPanel
        '
        Me.butonPanel.BackColor = System.Drawing.Color.White
        Me.butonPanel.ColumnCount = 5
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.butonPanel.Controls.Add(Me.Kaydet, 1, 0)
        Me.butonPanel.Controls.Add(Me.Eslestir, 2, 0)
        Me.butonPanel.Controls.Add(Me.AyarYukle, 3, 0)
        Me.butonPanel.Controls.Add(Me.Kapat, 4, 0)
        Me.butonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butonPanel.Location = New System.Drawing.Point(199, 559)
        Me.butonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.butonPanel.Name = "butonPanel"
        Me.butonPanel.RowCount = 1
        Me.butonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.butonPanel.Size = New System.Drawing.Size(491, 30)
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
        Me.Kaydet.Location = New System.Drawing.Point(98, 1)
        Me.Kaydet.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.Kaydet.Name = "Kaydet"
        Me.Kaydet.Size = New System.Drawing.Size(97, 29)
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
        Me.Eslestir.Location = New System.Drawing.Point(196, 1)
        Me.Eslestir.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.Eslestir.Name = "Eslestir"
        Me.Eslestir.Size = New System.Drawing.Size(97, 29)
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
        Me.AyarYukle.Location = New System.Drawing.Point(294, 1)
        Me.AyarYukle.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.AyarYukle.Name = "AyarYukle"
        Me.AyarYukle.Size = New System.Drawing.Size(97, 29)
        Me.AyarYukle.TabIndex = 2
        Me.AyarYukle.Text = "Ayar yükle"
        Me.AyarYukle.UseVisualStyleBackColor = False
        '
        'Kapat
        '
        Me.Kapat.BackColor = System.Drawing.Color.Crimson
        Me.Kapat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Kapat.FlatAppearance.BorderSize = 0
        Me.Kapat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Kapat.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Kapat.ForeColor = System.Drawing.Color.White
        Me.Kapat.Location = New System.Drawing.Point(392, 1)
        Me.Kapat.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Kapat.Name = "Kapat"
        Me.Kapat.Size = New System.Drawing.Size(99, 29)
        Me.Kapat.TabIndex = 3
        Me.Kapat.Text = "Kapat"
        Me.Kapat.UseVisualStyleBackColor = False
        '
        'YemekCekiPanel
        '
        Me.YemekCekiPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YemekCekiPanel.Enabled = False
        Me.YemekCekiPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.YemekCekiPanel.Location = New System.Drawing.Point(202, 431)
        Me.YemekCekiPanel.Name = "YemekCekiPanel"
        Me.YemekCekiPanel.Size = New System.Drawing.Size(485, 125)
        Me.YemekCekiPanel.TabIndex = 66
        '
        'yemekCekiUygulamalari
        '
        Me.yemekCekiUygulamalari.AutoSize = True
        Me.yemekCekiUygulamalari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.yemekCekiUygulamalari.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.yemekCekiUygulamalari.Location = New System.Drawing.Point(13, 428)
        Me.yemekCekiUygulamalari.Name = "yemekCekiUygulamalari"
        Me.yemekCekiUygulamalari.Size = New System.Drawing.Size(183, 131)
        Me.yemekCekiUygulamalari.TabIndex = 67
        Me.yemekCekiUygulamalari.Text = "Kasada yüklü yemek çeki uygulamalari"
        Me.yemekCekiUygulamalari.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.yemekCekiUygulamalari.Visible = False
        '
        'CihazTanimi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 600)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CihazTanimi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CihazTanimi"
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.itvnPanel.ResumeLayout(False)
        CType(Me.ISYERI_NO_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERMINAL_NO_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERSIYON_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.checkPanel.ResumeLayout(False)
        CType(Me.BANKA_VARMI_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KASADAN_BARKOD_YAZDIR_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEVAMLI_DEPARTMAN_SAT_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.AB2_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IP_PANEL.ResumeLayout(False)
        CType(Me.IP_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAC_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.butonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents checkPanel As MyTableLayoutPanel
    Friend WithEvents AB2 As System.Windows.Forms.Label
End Class
