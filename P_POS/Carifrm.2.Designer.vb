<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Carifrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Carifrm))
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.BOSALT = New System.Windows.Forms.Button()
        Me.FiyatAd_txt = New DevExpress.XtraEditors.LookUpEdit()
        Me.adres2 = New System.Windows.Forms.RadioButton()
        Me.adres1 = New System.Windows.Forms.RadioButton()
        Me.AD = New System.Windows.Forms.Label()
        Me.cariGrupTxt = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.VERGI_DAIRESI = New System.Windows.Forms.Label()
        Me.TELEFON_CEP_SMS = New System.Windows.Forms.Label()
        Me.panelRisk = New P_POS.MyTableLayoutPanel()
        Me.riskTxt = New DevExpress.XtraEditors.TextEdit()
        Me.riskDavranisiTxt = New DevExpress.XtraEditors.LookUpEdit()
        Me.RISK = New System.Windows.Forms.Label()
        Me.panelVergi = New P_POS.MyTableLayoutPanel()
        Me.vergiDairesiTxt = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.bir = New System.Windows.Forms.Button()
        Me.vergiNoTxt = New DevExpress.XtraEditors.TextEdit()
        Me.panelTelefon = New P_POS.MyTableLayoutPanel()
        Me.telefonIsTxt = New DevExpress.XtraEditors.TextEdit()
        Me.telefonCepTxt = New DevExpress.XtraEditors.TextEdit()
        Me.SMS_ALMAZ = New DevExpress.XtraEditors.CheckEdit()
        Me.telefonSmsTxt = New DevExpress.XtraEditors.TextEdit()
        Me.CARI_GRUP = New System.Windows.Forms.Label()
        Me.KART_NO = New System.Windows.Forms.Label()
        Me.EMAIL = New System.Windows.Forms.Label()
        Me.panelIsAdres = New P_POS.MyTableLayoutPanel()
        Me.ilIlce0 = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeList0 = New DevExpress.XtraTreeList.TreeList()
        Me.adresText0 = New DevExpress.XtraEditors.MemoEdit()
        Me.adres0 = New System.Windows.Forms.RadioButton()
        Me.panelEvAdres = New P_POS.MyTableLayoutPanel()
        Me.ilIlce1 = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeList1 = New DevExpress.XtraTreeList.TreeList()
        Me.adresText1 = New DevExpress.XtraEditors.MemoEdit()
        Me.panelDigerAdres = New P_POS.MyTableLayoutPanel()
        Me.ilIlce2 = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeList2 = New DevExpress.XtraTreeList.TreeList()
        Me.adresText2 = New DevExpress.XtraEditors.MemoEdit()
        Me.DOGUM_EVLILIK = New System.Windows.Forms.Label()
        Me.STOK_FIYAT_AD = New System.Windows.Forms.Label()
        Me.PANEL_TARIH = New P_POS.MyTableLayoutPanel()
        Me.dogumGunuTxt = New DevExpress.XtraEditors.DateEdit()
        Me.evlilikGunuTxt = New DevExpress.XtraEditors.DateEdit()
        Me.CARI_POS_FIS_NOTU = New System.Windows.Forms.Label()
        Me.CARI_POS_FIS_NOTU_TXT = New DevExpress.XtraEditors.MemoEdit()
        Me.panelEmail = New P_POS.MyTableLayoutPanel()
        Me.emailTxt = New DevExpress.XtraEditors.TextEdit()
        Me.EMAIL_ALMAZ = New DevExpress.XtraEditors.CheckEdit()
        Me.cariAd = New DevExpress.XtraEditors.TextEdit()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.btnTaksitBilgileri = New System.Windows.Forms.Button()
        Me.klvyy = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.CARI_TANITIM = New P_POS.MyBaslik()
        Me.panelKart = New P_POS.MyTableLayoutPanel()
        Me.PUAN_KART_TURU = New DevExpress.XtraEditors.LookUpEdit()
        Me.ON_ODEMELI_KART = New DevExpress.XtraEditors.CheckEdit()
        Me.kartNoTxt1 = New DevExpress.XtraEditors.TextEdit()
        Me.ALT_PANEL = New P_POS.MyTableLayoutPanel()
        Me.CARI_LISTE = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.panelPromasyon = New P_POS.MyTableLayoutPanel()
        Me.URUN_PROMASYONUNDAN_YARALANIR = New DevExpress.XtraEditors.CheckEdit()
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR = New DevExpress.XtraEditors.CheckEdit()
        Me.kartPanel = New P_POS.MyTableLayoutPanel()
        Me.kartNoTxt2 = New DevExpress.XtraEditors.TextEdit()
        Me.kartNoTxt3 = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.kartNoTxt5 = New DevExpress.XtraEditors.TextEdit()
        Me.kartNoTxt4 = New DevExpress.XtraEditors.TextEdit()
        Me.ERRR = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.FiyatAd_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cariGrupTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelRisk.SuspendLayout()
        CType(Me.riskTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riskDavranisiTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelVergi.SuspendLayout()
        CType(Me.vergiDairesiTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.vergiNoTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTelefon.SuspendLayout()
        CType(Me.telefonIsTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.telefonCepTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMS_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.telefonSmsTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelIsAdres.SuspendLayout()
        CType(Me.ilIlce0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.adresText0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelEvAdres.SuspendLayout()
        CType(Me.ilIlce1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.adresText1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelDigerAdres.SuspendLayout()
        CType(Me.ilIlce2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.adresText2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_TARIH.SuspendLayout()
        CType(Me.dogumGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dogumGunuTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.evlilikGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.evlilikGunuTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CARI_POS_FIS_NOTU_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelEmail.SuspendLayout()
        CType(Me.emailTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EMAIL_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cariAd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.baslikPanel.SuspendLayout()
        Me.panelKart.SuspendLayout()
        CType(Me.PUAN_KART_TURU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ON_ODEMELI_KART.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.kartNoTxt1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ALT_PANEL.SuspendLayout()
        Me.panelPromasyon.SuspendLayout()
        CType(Me.URUN_PROMASYONUNDAN_YARALANIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.kartPanel.SuspendLayout()
        CType(Me.kartNoTxt2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.kartNoTxt3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.kartNoTxt5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.kartNoTxt4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ERRR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.ColumnCount = 2
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.2515!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.7485!))
        Me.ANA_PANEL.Controls.Add(Me.BOSALT, 0, 17)
        Me.ANA_PANEL.Controls.Add(Me.FiyatAd_txt, 1, 2)
        Me.ANA_PANEL.Controls.Add(Me.adres2, 0, 6)
        Me.ANA_PANEL.Controls.Add(Me.adres1, 0, 5)
        Me.ANA_PANEL.Controls.Add(Me.AD, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.cariGrupTxt, 1, 1)
        Me.ANA_PANEL.Controls.Add(Me.VERGI_DAIRESI, 0, 8)
        Me.ANA_PANEL.Controls.Add(Me.TELEFON_CEP_SMS, 0, 9)
        Me.ANA_PANEL.Controls.Add(Me.panelRisk, 1, 7)
        Me.ANA_PANEL.Controls.Add(Me.RISK, 0, 7)
        Me.ANA_PANEL.Controls.Add(Me.panelVergi, 1, 8)
        Me.ANA_PANEL.Controls.Add(Me.panelTelefon, 1, 9)
        Me.ANA_PANEL.Controls.Add(Me.CARI_GRUP, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.KART_NO, 0, 11)
        Me.ANA_PANEL.Controls.Add(Me.EMAIL, 0, 10)
        Me.ANA_PANEL.Controls.Add(Me.panelIsAdres, 1, 4)
        Me.ANA_PANEL.Controls.Add(Me.adres0, 0, 4)
        Me.ANA_PANEL.Controls.Add(Me.panelEvAdres, 1, 5)
        Me.ANA_PANEL.Controls.Add(Me.panelDigerAdres, 1, 6)
        Me.ANA_PANEL.Controls.Add(Me.DOGUM_EVLILIK, 0, 14)
        Me.ANA_PANEL.Controls.Add(Me.STOK_FIYAT_AD, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.PANEL_TARIH, 1, 14)
        Me.ANA_PANEL.Controls.Add(Me.CARI_POS_FIS_NOTU, 0, 16)
        Me.ANA_PANEL.Controls.Add(Me.CARI_POS_FIS_NOTU_TXT, 1, 16)
        Me.ANA_PANEL.Controls.Add(Me.panelEmail, 1, 10)
        Me.ANA_PANEL.Controls.Add(Me.cariAd, 1, 3)
        Me.ANA_PANEL.Controls.Add(Me.baslikPanel, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.panelKart, 1, 11)
        Me.ANA_PANEL.Controls.Add(Me.ALT_PANEL, 1, 17)
        Me.ANA_PANEL.Controls.Add(Me.panelPromasyon, 1, 15)
        Me.ANA_PANEL.Controls.Add(Me.kartPanel, 1, 12)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel1, 1, 13)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.Padding = New System.Windows.Forms.Padding(2)
        Me.ANA_PANEL.RowCount = 18
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ANA_PANEL.Size = New System.Drawing.Size(794, 609)
        Me.ANA_PANEL.TabIndex = 0
        '
        'BOSALT
        '
        Me.BOSALT.BackColor = System.Drawing.Color.Black
        Me.BOSALT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BOSALT.FlatAppearance.BorderSize = 0
        Me.BOSALT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BOSALT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BOSALT.ForeColor = System.Drawing.Color.White
        Me.BOSALT.Location = New System.Drawing.Point(2, 559)
        Me.BOSALT.Margin = New System.Windows.Forms.Padding(0)
        Me.BOSALT.Name = "BOSALT"
        Me.BOSALT.Size = New System.Drawing.Size(191, 57)
        Me.BOSALT.TabIndex = 29
        Me.BOSALT.UseVisualStyleBackColor = False
        Me.BOSALT.Visible = False
        '
        'FiyatAd_txt
        '
        Me.FiyatAd_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatAd_txt.Location = New System.Drawing.Point(196, 90)
        Me.FiyatAd_txt.Name = "FiyatAd_txt"
        Me.FiyatAd_txt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.FiyatAd_txt.Properties.Appearance.Options.UseFont = True
        Me.FiyatAd_txt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.FiyatAd_txt.Size = New System.Drawing.Size(593, 26)
        Me.FiyatAd_txt.TabIndex = 15
        '
        'adres2
        '
        Me.adres2.AutoSize = True
        Me.adres2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres2.Enabled = False
        Me.adres2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.adres2.Location = New System.Drawing.Point(5, 240)
        Me.adres2.Name = "adres2"
        Me.adres2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.adres2.Size = New System.Drawing.Size(185, 39)
        Me.adres2.TabIndex = 6
        Me.adres2.Text = "DIGER"
        Me.adres2.UseVisualStyleBackColor = True
        '
        'adres1
        '
        Me.adres1.AutoSize = True
        Me.adres1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres1.Enabled = False
        Me.adres1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.adres1.Location = New System.Drawing.Point(5, 195)
        Me.adres1.Name = "adres1"
        Me.adres1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.adres1.Size = New System.Drawing.Size(185, 39)
        Me.adres1.TabIndex = 5
        Me.adres1.Text = "EV_"
        Me.adres1.UseVisualStyleBackColor = True
        '
        'AD
        '
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Location = New System.Drawing.Point(5, 117)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(185, 30)
        Me.AD.TabIndex = 3
        Me.AD.Text = "AD"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cariGrupTxt
        '
        Me.cariGrupTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cariGrupTxt.Location = New System.Drawing.Point(196, 60)
        Me.cariGrupTxt.Name = "cariGrupTxt"
        Me.cariGrupTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cariGrupTxt.Properties.Appearance.Options.UseFont = True
        Me.cariGrupTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.cariGrupTxt.Size = New System.Drawing.Size(593, 26)
        Me.cariGrupTxt.TabIndex = 14
        Me.cariGrupTxt.Tag = "CARI_GRUP"
        Me.cariGrupTxt.ToolTipTitle = "Z"
        '
        'VERGI_DAIRESI
        '
        Me.VERGI_DAIRESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VERGI_DAIRESI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VERGI_DAIRESI.Location = New System.Drawing.Point(5, 312)
        Me.VERGI_DAIRESI.Name = "VERGI_DAIRESI"
        Me.VERGI_DAIRESI.Size = New System.Drawing.Size(185, 33)
        Me.VERGI_DAIRESI.TabIndex = 8
        Me.VERGI_DAIRESI.Text = "vergidairesi"
        Me.VERGI_DAIRESI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON_CEP_SMS
        '
        Me.TELEFON_CEP_SMS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON_CEP_SMS.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON_CEP_SMS.Location = New System.Drawing.Point(5, 345)
        Me.TELEFON_CEP_SMS.Name = "TELEFON_CEP_SMS"
        Me.TELEFON_CEP_SMS.Size = New System.Drawing.Size(185, 30)
        Me.TELEFON_CEP_SMS.TabIndex = 9
        Me.TELEFON_CEP_SMS.Text = "TELEFON"
        Me.TELEFON_CEP_SMS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelRisk
        '
        Me.panelRisk.BackColor = System.Drawing.Color.White
        Me.panelRisk.ColumnCount = 2
        Me.panelRisk.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.11686!))
        Me.panelRisk.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.88314!))
        Me.panelRisk.Controls.Add(Me.riskTxt, 0, 0)
        Me.panelRisk.Controls.Add(Me.riskDavranisiTxt, 1, 0)
        Me.panelRisk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelRisk.Location = New System.Drawing.Point(193, 282)
        Me.panelRisk.Margin = New System.Windows.Forms.Padding(0)
        Me.panelRisk.Name = "panelRisk"
        Me.panelRisk.RowCount = 1
        Me.panelRisk.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelRisk.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.panelRisk.Size = New System.Drawing.Size(599, 30)
        Me.panelRisk.TabIndex = 20
        '
        'riskTxt
        '
        Me.riskTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.riskTxt.Location = New System.Drawing.Point(3, 3)
        Me.riskTxt.Name = "riskTxt"
        Me.riskTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.riskTxt.Properties.Appearance.Options.UseFont = True
        Me.riskTxt.Properties.Mask.BeepOnError = True
        Me.riskTxt.Properties.Mask.EditMask = "n2"
        Me.riskTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.riskTxt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.riskTxt.Size = New System.Drawing.Size(414, 26)
        Me.riskTxt.TabIndex = 0
        '
        'riskDavranisiTxt
        '
        Me.riskDavranisiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.riskDavranisiTxt.Location = New System.Drawing.Point(423, 3)
        Me.riskDavranisiTxt.Name = "riskDavranisiTxt"
        Me.riskDavranisiTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.riskDavranisiTxt.Properties.Appearance.Options.UseFont = True
        Me.riskDavranisiTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.riskDavranisiTxt.Size = New System.Drawing.Size(173, 26)
        Me.riskDavranisiTxt.TabIndex = 1
        '
        'RISK
        '
        Me.RISK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RISK.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RISK.Location = New System.Drawing.Point(5, 282)
        Me.RISK.Name = "RISK"
        Me.RISK.Size = New System.Drawing.Size(185, 30)
        Me.RISK.TabIndex = 7
        Me.RISK.Text = "RISK"
        Me.RISK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelVergi
        '
        Me.panelVergi.BackColor = System.Drawing.Color.White
        Me.panelVergi.ColumnCount = 2
        Me.panelVergi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.94991!))
        Me.panelVergi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.05008!))
        Me.panelVergi.Controls.Add(Me.vergiDairesiTxt, 0, 0)
        Me.panelVergi.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.panelVergi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelVergi.Location = New System.Drawing.Point(193, 312)
        Me.panelVergi.Margin = New System.Windows.Forms.Padding(0)
        Me.panelVergi.Name = "panelVergi"
        Me.panelVergi.RowCount = 1
        Me.panelVergi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelVergi.Size = New System.Drawing.Size(599, 33)
        Me.panelVergi.TabIndex = 21
        '
        'vergiDairesiTxt
        '
        Me.vergiDairesiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vergiDairesiTxt.Location = New System.Drawing.Point(3, 3)
        Me.vergiDairesiTxt.Name = "vergiDairesiTxt"
        Me.vergiDairesiTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.vergiDairesiTxt.Properties.Appearance.Options.UseFont = True
        Me.vergiDairesiTxt.Size = New System.Drawing.Size(413, 28)
        Me.vergiDairesiTxt.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 78.88889!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.11111!))
        Me.TableLayoutPanel2.Controls.Add(Me.bir, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.vergiNoTxt, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(419, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(180, 33)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'bir
        '
        Me.bir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.bir.FlatAppearance.BorderSize = 2
        Me.bir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bir.Location = New System.Drawing.Point(142, 3)
        Me.bir.Margin = New System.Windows.Forms.Padding(0, 3, 3, 2)
        Me.bir.Name = "bir"
        Me.bir.Size = New System.Drawing.Size(35, 28)
        Me.bir.TabIndex = 2
        Me.bir.Text = "1..11"
        Me.bir.UseVisualStyleBackColor = True
        '
        'vergiNoTxt
        '
        Me.vergiNoTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vergiNoTxt.EditValue = ""
        Me.vergiNoTxt.Location = New System.Drawing.Point(3, 3)
        Me.vergiNoTxt.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.vergiNoTxt.Name = "vergiNoTxt"
        Me.vergiNoTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.vergiNoTxt.Properties.Appearance.Options.UseFont = True
        Me.vergiNoTxt.Size = New System.Drawing.Size(138, 28)
        Me.vergiNoTxt.TabIndex = 1
        '
        'panelTelefon
        '
        Me.panelTelefon.BackColor = System.Drawing.Color.White
        Me.panelTelefon.ColumnCount = 4
        Me.panelTelefon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.panelTelefon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.panelTelefon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.panelTelefon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 188.0!))
        Me.panelTelefon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelTelefon.Controls.Add(Me.telefonIsTxt, 0, 0)
        Me.panelTelefon.Controls.Add(Me.telefonCepTxt, 1, 0)
        Me.panelTelefon.Controls.Add(Me.SMS_ALMAZ, 3, 0)
        Me.panelTelefon.Controls.Add(Me.telefonSmsTxt, 2, 0)
        Me.panelTelefon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTelefon.Location = New System.Drawing.Point(193, 345)
        Me.panelTelefon.Margin = New System.Windows.Forms.Padding(0)
        Me.panelTelefon.Name = "panelTelefon"
        Me.panelTelefon.RowCount = 1
        Me.panelTelefon.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelTelefon.Size = New System.Drawing.Size(599, 30)
        Me.panelTelefon.TabIndex = 22
        '
        'telefonIsTxt
        '
        Me.telefonIsTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonIsTxt.EditValue = ""
        Me.telefonIsTxt.Location = New System.Drawing.Point(3, 3)
        Me.telefonIsTxt.Name = "telefonIsTxt"
        Me.telefonIsTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.telefonIsTxt.Properties.Appearance.Options.UseFont = True
        Me.telefonIsTxt.Properties.Mask.BeepOnError = True
        Me.telefonIsTxt.Properties.Mask.EditMask = "(999) 000-0000"
        Me.telefonIsTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.telefonIsTxt.Size = New System.Drawing.Size(130, 26)
        Me.telefonIsTxt.TabIndex = 0
        '
        'telefonCepTxt
        '
        Me.telefonCepTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonCepTxt.Location = New System.Drawing.Point(139, 3)
        Me.telefonCepTxt.Name = "telefonCepTxt"
        Me.telefonCepTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.telefonCepTxt.Properties.Appearance.Options.UseFont = True
        Me.telefonCepTxt.Properties.Mask.BeepOnError = True
        Me.telefonCepTxt.Properties.Mask.EditMask = "(999) 000-0000"
        Me.telefonCepTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.telefonCepTxt.Size = New System.Drawing.Size(131, 26)
        Me.telefonCepTxt.TabIndex = 1
        '
        'SMS_ALMAZ
        '
        Me.SMS_ALMAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SMS_ALMAZ.Location = New System.Drawing.Point(413, 3)
        Me.SMS_ALMAZ.Name = "SMS_ALMAZ"
        Me.SMS_ALMAZ.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SMS_ALMAZ.Properties.Appearance.Options.UseFont = True
        Me.SMS_ALMAZ.Properties.Caption = "SMS_ALMAZ"
        Me.SMS_ALMAZ.Size = New System.Drawing.Size(183, 24)
        Me.SMS_ALMAZ.TabIndex = 2
        '
        'telefonSmsTxt
        '
        Me.telefonSmsTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonSmsTxt.Location = New System.Drawing.Point(276, 3)
        Me.telefonSmsTxt.Name = "telefonSmsTxt"
        Me.telefonSmsTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.telefonSmsTxt.Properties.Appearance.Options.UseFont = True
        Me.telefonSmsTxt.Properties.Mask.BeepOnError = True
        Me.telefonSmsTxt.Properties.Mask.EditMask = "(999) 000-0000"
        Me.telefonSmsTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.telefonSmsTxt.Size = New System.Drawing.Size(131, 26)
        Me.telefonSmsTxt.TabIndex = 3
        '
        'CARI_GRUP
        '
        Me.CARI_GRUP.AutoSize = True
        Me.CARI_GRUP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_GRUP.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GRUP.Location = New System.Drawing.Point(5, 57)
        Me.CARI_GRUP.Name = "CARI_GRUP"
        Me.CARI_GRUP.Size = New System.Drawing.Size(185, 30)
        Me.CARI_GRUP.TabIndex = 1
        Me.CARI_GRUP.Text = "CARI_GRUP"
        Me.CARI_GRUP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KART_NO
        '
        Me.KART_NO.AutoSize = True
        Me.KART_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KART_NO.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.KART_NO.Location = New System.Drawing.Point(5, 405)
        Me.KART_NO.Name = "KART_NO"
        Me.ANA_PANEL.SetRowSpan(Me.KART_NO, 3)
        Me.KART_NO.Size = New System.Drawing.Size(185, 76)
        Me.KART_NO.TabIndex = 11
        Me.KART_NO.Text = "Kart no"
        Me.KART_NO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EMAIL
        '
        Me.EMAIL.AutoSize = True
        Me.EMAIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EMAIL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EMAIL.Location = New System.Drawing.Point(5, 375)
        Me.EMAIL.Name = "EMAIL"
        Me.EMAIL.Size = New System.Drawing.Size(185, 30)
        Me.EMAIL.TabIndex = 10
        Me.EMAIL.Text = "EMAIL"
        Me.EMAIL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelIsAdres
        '
        Me.panelIsAdres.BackColor = System.Drawing.Color.White
        Me.panelIsAdres.ColumnCount = 2
        Me.panelIsAdres.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelIsAdres.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.panelIsAdres.Controls.Add(Me.ilIlce0, 1, 0)
        Me.panelIsAdres.Controls.Add(Me.adresText0, 0, 0)
        Me.panelIsAdres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelIsAdres.Location = New System.Drawing.Point(193, 147)
        Me.panelIsAdres.Margin = New System.Windows.Forms.Padding(0)
        Me.panelIsAdres.Name = "panelIsAdres"
        Me.panelIsAdres.RowCount = 1
        Me.panelIsAdres.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelIsAdres.Size = New System.Drawing.Size(599, 45)
        Me.panelIsAdres.TabIndex = 17
        '
        'ilIlce0
        '
        Me.ilIlce0.Location = New System.Drawing.Point(422, 10)
        Me.ilIlce0.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.ilIlce0.Name = "ilIlce0"
        Me.ilIlce0.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ilIlce0.Properties.Appearance.Options.UseFont = True
        Me.ilIlce0.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.ilIlce0.Properties.NullText = ""
        Me.ilIlce0.Properties.TreeList = Me.TreeList0
        Me.ilIlce0.Size = New System.Drawing.Size(174, 28)
        Me.ilIlce0.TabIndex = 1
        Me.ilIlce0.Tag = "ILILCE"
        Me.ilIlce0.ToolTipTitle = "Z"
        '
        'TreeList0
        '
        Me.TreeList0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList0.Location = New System.Drawing.Point(134, -8)
        Me.TreeList0.Name = "TreeList0"
        Me.TreeList0.OptionsBehavior.EnableFiltering = True
        Me.TreeList0.OptionsView.ShowIndentAsRowStyle = True
        Me.TreeList0.Size = New System.Drawing.Size(461, 200)
        Me.TreeList0.TabIndex = 0
        '
        'adresText0
        '
        Me.adresText0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adresText0.Location = New System.Drawing.Point(3, 3)
        Me.adresText0.Name = "adresText0"
        Me.adresText0.Size = New System.Drawing.Size(413, 39)
        Me.adresText0.TabIndex = 0
        '
        'adres0
        '
        Me.adres0.AutoSize = True
        Me.adres0.Checked = True
        Me.adres0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres0.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.adres0.Location = New System.Drawing.Point(5, 150)
        Me.adres0.Name = "adres0"
        Me.adres0.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.adres0.Size = New System.Drawing.Size(185, 39)
        Me.adres0.TabIndex = 4
        Me.adres0.TabStop = True
        Me.adres0.Text = "IS_"
        Me.adres0.UseVisualStyleBackColor = True
        '
        'panelEvAdres
        '
        Me.panelEvAdres.BackColor = System.Drawing.Color.White
        Me.panelEvAdres.ColumnCount = 2
        Me.panelEvAdres.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelEvAdres.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.panelEvAdres.Controls.Add(Me.ilIlce1, 1, 0)
        Me.panelEvAdres.Controls.Add(Me.adresText1, 0, 0)
        Me.panelEvAdres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEvAdres.Location = New System.Drawing.Point(193, 192)
        Me.panelEvAdres.Margin = New System.Windows.Forms.Padding(0)
        Me.panelEvAdres.Name = "panelEvAdres"
        Me.panelEvAdres.RowCount = 1
        Me.panelEvAdres.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelEvAdres.Size = New System.Drawing.Size(599, 45)
        Me.panelEvAdres.TabIndex = 18
        '
        'ilIlce1
        '
        Me.ilIlce1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilIlce1.Location = New System.Drawing.Point(422, 9)
        Me.ilIlce1.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.ilIlce1.Name = "ilIlce1"
        Me.ilIlce1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ilIlce1.Properties.Appearance.Options.UseFont = True
        Me.ilIlce1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.ilIlce1.Properties.NullText = ""
        Me.ilIlce1.Properties.TreeList = Me.TreeList1
        Me.ilIlce1.Size = New System.Drawing.Size(174, 28)
        Me.ilIlce1.TabIndex = 1
        Me.ilIlce1.Tag = "ILILCE"
        Me.ilIlce1.ToolTipTitle = "Z"
        '
        'TreeList1
        '
        Me.TreeList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList1.Location = New System.Drawing.Point(171, 114)
        Me.TreeList1.Name = "TreeList1"
        Me.TreeList1.OptionsBehavior.EnableFiltering = True
        Me.TreeList1.OptionsView.ShowIndentAsRowStyle = True
        Me.TreeList1.Size = New System.Drawing.Size(461, 200)
        Me.TreeList1.TabIndex = 0
        '
        'adresText1
        '
        Me.adresText1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adresText1.Location = New System.Drawing.Point(3, 3)
        Me.adresText1.Name = "adresText1"
        Me.adresText1.Size = New System.Drawing.Size(413, 39)
        Me.adresText1.TabIndex = 0
        '
        'panelDigerAdres
        '
        Me.panelDigerAdres.BackColor = System.Drawing.Color.White
        Me.panelDigerAdres.ColumnCount = 2
        Me.panelDigerAdres.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelDigerAdres.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.panelDigerAdres.Controls.Add(Me.ilIlce2, 1, 0)
        Me.panelDigerAdres.Controls.Add(Me.adresText2, 0, 0)
        Me.panelDigerAdres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDigerAdres.Location = New System.Drawing.Point(193, 237)
        Me.panelDigerAdres.Margin = New System.Windows.Forms.Padding(0)
        Me.panelDigerAdres.Name = "panelDigerAdres"
        Me.panelDigerAdres.RowCount = 1
        Me.panelDigerAdres.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelDigerAdres.Size = New System.Drawing.Size(599, 45)
        Me.panelDigerAdres.TabIndex = 19
        '
        'ilIlce2
        '
        Me.ilIlce2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilIlce2.Location = New System.Drawing.Point(422, 9)
        Me.ilIlce2.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.ilIlce2.Name = "ilIlce2"
        Me.ilIlce2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ilIlce2.Properties.Appearance.Options.UseFont = True
        Me.ilIlce2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.ilIlce2.Properties.NullText = ""
        Me.ilIlce2.Properties.TreeList = Me.TreeList2
        Me.ilIlce2.Size = New System.Drawing.Size(174, 28)
        Me.ilIlce2.TabIndex = 1
        Me.ilIlce2.Tag = "ILILCE"
        Me.ilIlce2.ToolTipTitle = "Z"
        '
        'TreeList2
        '
        Me.TreeList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList2.Location = New System.Drawing.Point(189, 114)
        Me.TreeList2.Name = "TreeList2"
        Me.TreeList2.OptionsBehavior.EnableFiltering = True
        Me.TreeList2.OptionsView.ShowIndentAsRowStyle = True
        Me.TreeList2.Size = New System.Drawing.Size(461, 200)
        Me.TreeList2.TabIndex = 0
        '
        'adresText2
        '
        Me.adresText2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adresText2.Location = New System.Drawing.Point(3, 3)
        Me.adresText2.Name = "adresText2"
        Me.adresText2.Size = New System.Drawing.Size(413, 39)
        Me.adresText2.TabIndex = 0
        '
        'DOGUM_EVLILIK
        '
        Me.DOGUM_EVLILIK.AutoSize = True
        Me.DOGUM_EVLILIK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DOGUM_EVLILIK.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DOGUM_EVLILIK.Location = New System.Drawing.Point(5, 481)
        Me.DOGUM_EVLILIK.Name = "DOGUM_EVLILIK"
        Me.DOGUM_EVLILIK.Size = New System.Drawing.Size(185, 28)
        Me.DOGUM_EVLILIK.TabIndex = 12
        Me.DOGUM_EVLILIK.Text = "DOGUMGUNU"
        Me.DOGUM_EVLILIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'STOK_FIYAT_AD
        '
        Me.STOK_FIYAT_AD.AutoSize = True
        Me.STOK_FIYAT_AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.STOK_FIYAT_AD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.STOK_FIYAT_AD.Location = New System.Drawing.Point(5, 87)
        Me.STOK_FIYAT_AD.Name = "STOK_FIYAT_AD"
        Me.STOK_FIYAT_AD.Size = New System.Drawing.Size(185, 30)
        Me.STOK_FIYAT_AD.TabIndex = 2
        Me.STOK_FIYAT_AD.Text = "STOK_FIYAT_AD"
        Me.STOK_FIYAT_AD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PANEL_TARIH
        '
        Me.PANEL_TARIH.BackColor = System.Drawing.Color.White
        Me.PANEL_TARIH.ColumnCount = 2
        Me.PANEL_TARIH.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL_TARIH.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL_TARIH.Controls.Add(Me.dogumGunuTxt, 0, 0)
        Me.PANEL_TARIH.Controls.Add(Me.evlilikGunuTxt, 1, 0)
        Me.PANEL_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_TARIH.Location = New System.Drawing.Point(193, 481)
        Me.PANEL_TARIH.Margin = New System.Windows.Forms.Padding(0)
        Me.PANEL_TARIH.Name = "PANEL_TARIH"
        Me.PANEL_TARIH.RowCount = 1
        Me.PANEL_TARIH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL_TARIH.Size = New System.Drawing.Size(599, 28)
        Me.PANEL_TARIH.TabIndex = 25
        '
        'dogumGunuTxt
        '
        Me.dogumGunuTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dogumGunuTxt.EditValue = Nothing
        Me.dogumGunuTxt.Location = New System.Drawing.Point(3, 3)
        Me.dogumGunuTxt.Name = "dogumGunuTxt"
        Me.dogumGunuTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.dogumGunuTxt.Properties.Appearance.Options.UseFont = True
        Me.dogumGunuTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.dogumGunuTxt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.dogumGunuTxt.Size = New System.Drawing.Size(293, 22)
        Me.dogumGunuTxt.TabIndex = 0
        Me.dogumGunuTxt.Tag = "DOGUMGUNU"
        '
        'evlilikGunuTxt
        '
        Me.evlilikGunuTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.evlilikGunuTxt.EditValue = Nothing
        Me.evlilikGunuTxt.Location = New System.Drawing.Point(302, 3)
        Me.evlilikGunuTxt.Name = "evlilikGunuTxt"
        Me.evlilikGunuTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.evlilikGunuTxt.Properties.Appearance.Options.UseFont = True
        Me.evlilikGunuTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.evlilikGunuTxt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.evlilikGunuTxt.Size = New System.Drawing.Size(294, 22)
        Me.evlilikGunuTxt.TabIndex = 1
        Me.evlilikGunuTxt.Tag = "EVLILIKGUNU"
        '
        'CARI_POS_FIS_NOTU
        '
        Me.CARI_POS_FIS_NOTU.AutoSize = True
        Me.CARI_POS_FIS_NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_POS_FIS_NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_POS_FIS_NOTU.Location = New System.Drawing.Point(5, 534)
        Me.CARI_POS_FIS_NOTU.Name = "CARI_POS_FIS_NOTU"
        Me.CARI_POS_FIS_NOTU.Size = New System.Drawing.Size(185, 25)
        Me.CARI_POS_FIS_NOTU.TabIndex = 13
        Me.CARI_POS_FIS_NOTU.Text = "CARI_NOT"
        Me.CARI_POS_FIS_NOTU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CARI_POS_FIS_NOTU_TXT
        '
        Me.CARI_POS_FIS_NOTU_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_POS_FIS_NOTU_TXT.EditValue = ""
        Me.CARI_POS_FIS_NOTU_TXT.Location = New System.Drawing.Point(196, 537)
        Me.CARI_POS_FIS_NOTU_TXT.Name = "CARI_POS_FIS_NOTU_TXT"
        Me.CARI_POS_FIS_NOTU_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_POS_FIS_NOTU_TXT.Properties.Appearance.Options.UseFont = True
        Me.CARI_POS_FIS_NOTU_TXT.Size = New System.Drawing.Size(593, 19)
        Me.CARI_POS_FIS_NOTU_TXT.TabIndex = 26
        '
        'panelEmail
        '
        Me.panelEmail.ColumnCount = 2
        Me.panelEmail.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.11686!))
        Me.panelEmail.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.88314!))
        Me.panelEmail.Controls.Add(Me.emailTxt, 0, 0)
        Me.panelEmail.Controls.Add(Me.EMAIL_ALMAZ, 1, 0)
        Me.panelEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEmail.Location = New System.Drawing.Point(193, 375)
        Me.panelEmail.Margin = New System.Windows.Forms.Padding(0)
        Me.panelEmail.Name = "panelEmail"
        Me.panelEmail.RowCount = 1
        Me.panelEmail.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelEmail.Size = New System.Drawing.Size(599, 30)
        Me.panelEmail.TabIndex = 23
        '
        'emailTxt
        '
        Me.emailTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.emailTxt.Location = New System.Drawing.Point(3, 3)
        Me.emailTxt.Name = "emailTxt"
        Me.emailTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.emailTxt.Properties.Appearance.Options.UseFont = True
        Me.emailTxt.Size = New System.Drawing.Size(414, 26)
        Me.emailTxt.TabIndex = 0
        '
        'EMAIL_ALMAZ
        '
        Me.EMAIL_ALMAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EMAIL_ALMAZ.Location = New System.Drawing.Point(423, 3)
        Me.EMAIL_ALMAZ.Name = "EMAIL_ALMAZ"
        Me.EMAIL_ALMAZ.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.EMAIL_ALMAZ.Properties.Appearance.Options.UseFont = True
        Me.EMAIL_ALMAZ.Properties.Caption = "EMAIL_ALMAZ"
        Me.EMAIL_ALMAZ.Size = New System.Drawing.Size(173, 24)
        Me.EMAIL_ALMAZ.TabIndex = 1
        '
        'cariAd
        '
        Me.cariAd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cariAd.Location = New System.Drawing.Point(196, 120)
        Me.cariAd.Name = "cariAd"
        Me.cariAd.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cariAd.Properties.Appearance.Options.UseFont = True
        Me.cariAd.Size = New System.Drawing.Size(593, 26)
        Me.cariAd.TabIndex = 16
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 4
        Me.ANA_PANEL.SetColumnSpan(Me.baslikPanel, 2)
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.Controls.Add(Me.btnTaksitBilgileri, 0, 0)
        Me.baslikPanel.Controls.Add(Me.klvyy, 2, 0)
        Me.baslikPanel.Controls.Add(Me.VAZGEC, 3, 0)
        Me.baslikPanel.Controls.Add(Me.CARI_TANITIM, 0, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(2, 2)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(790, 55)
        Me.baslikPanel.TabIndex = 0
        '
        'btnTaksitBilgileri
        '
        Me.btnTaksitBilgileri.BackColor = System.Drawing.Color.CornflowerBlue
        Me.btnTaksitBilgileri.BackgroundImage = CType(resources.GetObject("btnTaksitBilgileri.BackgroundImage"), System.Drawing.Image)
        Me.btnTaksitBilgileri.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTaksitBilgileri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTaksitBilgileri.FlatAppearance.BorderSize = 0
        Me.btnTaksitBilgileri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTaksitBilgileri.Font = New System.Drawing.Font("Segoe UI Semibold", 25.0!, System.Drawing.FontStyle.Bold)
        Me.btnTaksitBilgileri.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.btnTaksitBilgileri.Location = New System.Drawing.Point(520, 0)
        Me.btnTaksitBilgileri.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.btnTaksitBilgileri.Name = "btnTaksitBilgileri"
        Me.btnTaksitBilgileri.Size = New System.Drawing.Size(90, 54)
        Me.btnTaksitBilgileri.TabIndex = 2
        Me.btnTaksitBilgileri.UseVisualStyleBackColor = False
        '
        'klvyy
        '
        Me.klvyy.BackColor = System.Drawing.Color.White
        Me.klvyy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klvyy.FlatAppearance.BorderSize = 0
        Me.klvyy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klvyy.Image = My.Resources.Resources.keyboard
        Me.klvyy.Location = New System.Drawing.Point(610, 0)
        Me.klvyy.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.klvyy.Name = "klvyy"
        Me.klvyy.Size = New System.Drawing.Size(90, 54)
        Me.klvyy.TabIndex = 1
        Me.klvyy.UseVisualStyleBackColor = False
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.VAZGEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(703, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(3, 0, 2, 0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(85, 55)
        Me.VAZGEC.TabIndex = 1
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'CARI_TANITIM
        '
        Me.CARI_TANITIM.BackColor = System.Drawing.Color.White
        Me.CARI_TANITIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_TANITIM.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.CARI_TANITIM.ForeColor = System.Drawing.Color.Crimson
        Me.CARI_TANITIM.Location = New System.Drawing.Point(0, 0)
        Me.CARI_TANITIM.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.CARI_TANITIM.Name = "CARI_TANITIM"
        Me.CARI_TANITIM.Size = New System.Drawing.Size(520, 54)
        Me.CARI_TANITIM.TabIndex = 3
        Me.CARI_TANITIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelKart
        '
        Me.panelKart.ColumnCount = 3
        Me.panelKart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelKart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.36728!))
        Me.panelKart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.71619!))
        Me.panelKart.Controls.Add(Me.PUAN_KART_TURU, 0, 0)
        Me.panelKart.Controls.Add(Me.ON_ODEMELI_KART, 2, 0)
        Me.panelKart.Controls.Add(Me.kartNoTxt1, 0, 0)
        Me.panelKart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelKart.Location = New System.Drawing.Point(193, 405)
        Me.panelKart.Margin = New System.Windows.Forms.Padding(0)
        Me.panelKart.Name = "panelKart"
        Me.panelKart.RowCount = 1
        Me.panelKart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelKart.Size = New System.Drawing.Size(599, 26)
        Me.panelKart.TabIndex = 28
        '
        'PUAN_KART_TURU
        '
        Me.PUAN_KART_TURU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PUAN_KART_TURU.Location = New System.Drawing.Point(302, 3)
        Me.PUAN_KART_TURU.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.PUAN_KART_TURU.Name = "PUAN_KART_TURU"
        Me.PUAN_KART_TURU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PUAN_KART_TURU.Properties.Appearance.Options.UseFont = True
        Me.PUAN_KART_TURU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.PUAN_KART_TURU.Size = New System.Drawing.Size(115, 22)
        Me.PUAN_KART_TURU.TabIndex = 26
        '
        'ON_ODEMELI_KART
        '
        Me.ON_ODEMELI_KART.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ON_ODEMELI_KART.Location = New System.Drawing.Point(423, 3)
        Me.ON_ODEMELI_KART.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ON_ODEMELI_KART.Name = "ON_ODEMELI_KART"
        Me.ON_ODEMELI_KART.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.ON_ODEMELI_KART.Properties.Appearance.Options.UseFont = True
        Me.ON_ODEMELI_KART.Properties.Caption = "ON_ODEMELI_KART"
        Me.ON_ODEMELI_KART.Size = New System.Drawing.Size(173, 22)
        Me.ON_ODEMELI_KART.TabIndex = 25
        '
        'kartNoTxt1
        '
        Me.kartNoTxt1.Location = New System.Drawing.Point(3, 3)
        Me.kartNoTxt1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.kartNoTxt1.Name = "kartNoTxt1"
        Me.kartNoTxt1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.kartNoTxt1.Properties.Appearance.Options.UseFont = True
        Me.kartNoTxt1.Size = New System.Drawing.Size(293, 22)
        Me.kartNoTxt1.TabIndex = 24
        Me.kartNoTxt1.Tag = "0"
        '
        'ALT_PANEL
        '
        Me.ALT_PANEL.BackColor = System.Drawing.Color.White
        Me.ALT_PANEL.ColumnCount = 2
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ALT_PANEL.Controls.Add(Me.CARI_LISTE, 0, 0)
        Me.ALT_PANEL.Controls.Add(Me.OK, 1, 0)
        Me.ALT_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ALT_PANEL.Location = New System.Drawing.Point(193, 559)
        Me.ALT_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ALT_PANEL.Name = "ALT_PANEL"
        Me.ALT_PANEL.RowCount = 1
        Me.ALT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ALT_PANEL.Size = New System.Drawing.Size(599, 57)
        Me.ALT_PANEL.TabIndex = 27
        '
        'CARI_LISTE
        '
        Me.CARI_LISTE.BackColor = System.Drawing.Color.CornflowerBlue
        Me.CARI_LISTE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_LISTE.FlatAppearance.BorderSize = 0
        Me.CARI_LISTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CARI_LISTE.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_LISTE.ForeColor = System.Drawing.Color.White
        Me.CARI_LISTE.Location = New System.Drawing.Point(3, 0)
        Me.CARI_LISTE.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.CARI_LISTE.Name = "CARI_LISTE"
        Me.CARI_LISTE.Size = New System.Drawing.Size(296, 57)
        Me.CARI_LISTE.TabIndex = 28
        Me.CARI_LISTE.UseVisualStyleBackColor = False
        Me.CARI_LISTE.Visible = False
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(302, 0)
        Me.OK.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(297, 57)
        Me.OK.TabIndex = 0
        Me.OK.UseVisualStyleBackColor = False
        '
        'panelPromasyon
        '
        Me.panelPromasyon.ColumnCount = 2
        Me.panelPromasyon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelPromasyon.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelPromasyon.Controls.Add(Me.URUN_PROMASYONUNDAN_YARALANIR, 0, 0)
        Me.panelPromasyon.Controls.Add(Me.TOPLAM_PROMASYONLARINDAN_YARALANIR, 0, 0)
        Me.panelPromasyon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelPromasyon.Location = New System.Drawing.Point(193, 509)
        Me.panelPromasyon.Margin = New System.Windows.Forms.Padding(0)
        Me.panelPromasyon.Name = "panelPromasyon"
        Me.panelPromasyon.RowCount = 1
        Me.panelPromasyon.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelPromasyon.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.panelPromasyon.Size = New System.Drawing.Size(599, 25)
        Me.panelPromasyon.TabIndex = 30
        '
        'URUN_PROMASYONUNDAN_YARALANIR
        '
        Me.URUN_PROMASYONUNDAN_YARALANIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUN_PROMASYONUNDAN_YARALANIR.Location = New System.Drawing.Point(302, 3)
        Me.URUN_PROMASYONUNDAN_YARALANIR.Name = "URUN_PROMASYONUNDAN_YARALANIR"
        Me.URUN_PROMASYONUNDAN_YARALANIR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.URUN_PROMASYONUNDAN_YARALANIR.Properties.Appearance.Options.UseFont = True
        Me.URUN_PROMASYONUNDAN_YARALANIR.Properties.Caption = "URUN_PROMASYONUNDAN_YARALANIR"
        Me.URUN_PROMASYONUNDAN_YARALANIR.Size = New System.Drawing.Size(294, 19)
        Me.URUN_PROMASYONUNDAN_YARALANIR.TabIndex = 27
        '
        'TOPLAM_PROMASYONLARINDAN_YARALANIR
        '
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Location = New System.Drawing.Point(3, 3)
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Name = "TOPLAM_PROMASYONLARINDAN_YARALANIR"
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Properties.Appearance.Options.UseFont = True
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Properties.Caption = "TOPLAM_PROMASYONLARINDAN_YARALANIR"
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Size = New System.Drawing.Size(293, 19)
        Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.TabIndex = 26
        '
        'kartPanel
        '
        Me.kartPanel.ColumnCount = 2
        Me.kartPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.kartPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.kartPanel.Controls.Add(Me.kartNoTxt2, 0, 0)
        Me.kartPanel.Controls.Add(Me.kartNoTxt3, 1, 0)
        Me.kartPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kartPanel.Location = New System.Drawing.Point(193, 431)
        Me.kartPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.kartPanel.Name = "kartPanel"
        Me.kartPanel.RowCount = 1
        Me.kartPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.kartPanel.Size = New System.Drawing.Size(599, 25)
        Me.kartPanel.TabIndex = 31
        '
        'kartNoTxt2
        '
        Me.kartNoTxt2.Location = New System.Drawing.Point(3, 1)
        Me.kartNoTxt2.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.kartNoTxt2.Name = "kartNoTxt2"
        Me.kartNoTxt2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.kartNoTxt2.Properties.Appearance.Options.UseFont = True
        Me.kartNoTxt2.Size = New System.Drawing.Size(293, 22)
        Me.kartNoTxt2.TabIndex = 25
        Me.kartNoTxt2.Tag = "0"
        '
        'kartNoTxt3
        '
        Me.kartNoTxt3.EditValue = ""
        Me.kartNoTxt3.Location = New System.Drawing.Point(302, 1)
        Me.kartNoTxt3.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.kartNoTxt3.Name = "kartNoTxt3"
        Me.kartNoTxt3.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.kartNoTxt3.Properties.Appearance.Options.UseFont = True
        Me.kartNoTxt3.Size = New System.Drawing.Size(293, 22)
        Me.kartNoTxt3.TabIndex = 26
        Me.kartNoTxt3.Tag = "0"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.kartNoTxt5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.kartNoTxt4, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(193, 456)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(599, 25)
        Me.TableLayoutPanel1.TabIndex = 32
        '
        'kartNoTxt5
        '
        Me.kartNoTxt5.Location = New System.Drawing.Point(302, 1)
        Me.kartNoTxt5.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.kartNoTxt5.Name = "kartNoTxt5"
        Me.kartNoTxt5.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.kartNoTxt5.Properties.Appearance.Options.UseFont = True
        Me.kartNoTxt5.Size = New System.Drawing.Size(293, 22)
        Me.kartNoTxt5.TabIndex = 27
        Me.kartNoTxt5.Tag = "0"
        '
        'kartNoTxt4
        '
        Me.kartNoTxt4.Location = New System.Drawing.Point(3, 1)
        Me.kartNoTxt4.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.kartNoTxt4.Name = "kartNoTxt4"
        Me.kartNoTxt4.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.kartNoTxt4.Properties.Appearance.Options.UseFont = True
        Me.kartNoTxt4.Size = New System.Drawing.Size(293, 22)
        Me.kartNoTxt4.TabIndex = 26
        Me.kartNoTxt4.Tag = "0"
        '
        'ERRR
        '
        Me.ERRR.ContainerControl = Me
        '
        'Carifrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(794, 609)
        Me.ControlBox = False
        Me.Controls.Add(Me.ANA_PANEL)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Carifrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        CType(Me.FiyatAd_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cariGrupTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelRisk.ResumeLayout(False)
        CType(Me.riskTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riskDavranisiTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelVergi.ResumeLayout(False)
        CType(Me.vergiDairesiTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.vergiNoTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTelefon.ResumeLayout(False)
        CType(Me.telefonIsTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.telefonCepTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMS_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.telefonSmsTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelIsAdres.ResumeLayout(False)
        CType(Me.ilIlce0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.adresText0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelEvAdres.ResumeLayout(False)
        CType(Me.ilIlce1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.adresText1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelDigerAdres.ResumeLayout(False)
        CType(Me.ilIlce2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.adresText2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_TARIH.ResumeLayout(False)
        CType(Me.dogumGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dogumGunuTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.evlilikGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.evlilikGunuTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CARI_POS_FIS_NOTU_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelEmail.ResumeLayout(False)
        CType(Me.emailTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EMAIL_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cariAd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.baslikPanel.ResumeLayout(False)
        Me.panelKart.ResumeLayout(False)
        CType(Me.PUAN_KART_TURU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ON_ODEMELI_KART.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.kartNoTxt1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ALT_PANEL.ResumeLayout(False)
        Me.panelPromasyon.ResumeLayout(False)
        CType(Me.URUN_PROMASYONUNDAN_YARALANIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.kartPanel.ResumeLayout(False)
        CType(Me.kartNoTxt2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.kartNoTxt3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.kartNoTxt5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.kartNoTxt4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ERRR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
