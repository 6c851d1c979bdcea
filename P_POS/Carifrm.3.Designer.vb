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
        Me.FiyatAd_txt = New DevExpress.XtraEditors.LookUpEdit()
        Me.adres2 = New System.Windows.Forms.RadioButton()
        Me.adres1 = New System.Windows.Forms.RadioButton()
        Me.AD = New System.Windows.Forms.Label()
        Me.ALT_PANEL = New P_POS.MyTableLayoutPanel()
        Me.CARI_LISTE = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.cariGrupTxt = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.VERGI_DAIRESI = New System.Windows.Forms.Label()
        Me.TELEFON = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.riskTxt = New DevExpress.XtraEditors.TextEdit()
        Me.riskDavranisiTxt = New DevExpress.XtraEditors.LookUpEdit()
        Me.RISK = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New P_POS.MyTableLayoutPanel()
        Me.vergiDairesiTxt = New DevExpress.XtraEditors.TextEdit()
        Me.vergiNoTxt = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel3 = New P_POS.MyTableLayoutPanel()
        Me.telefonIsTxt = New DevExpress.XtraEditors.TextEdit()
        Me.telefonCepTxt = New DevExpress.XtraEditors.TextEdit()
        Me.SMS_ALMAZ = New DevExpress.XtraEditors.CheckEdit()
        Me.CARI_GRUP = New System.Windows.Forms.Label()
        Me.KART_NO = New System.Windows.Forms.Label()
        Me.EMAIL = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New P_POS.MyTableLayoutPanel()
        Me.ilIlce0 = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeList0 = New DevExpress.XtraTreeList.TreeList()
        Me.adresText0 = New DevExpress.XtraEditors.MemoEdit()
        Me.adres0 = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel5 = New P_POS.MyTableLayoutPanel()
        Me.ilIlce1 = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeList1 = New DevExpress.XtraTreeList.TreeList()
        Me.adresText1 = New DevExpress.XtraEditors.MemoEdit()
        Me.TableLayoutPanel6 = New P_POS.MyTableLayoutPanel()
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
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.emailTxt = New DevExpress.XtraEditors.TextEdit()
        Me.EMAIL_ALMAZ = New DevExpress.XtraEditors.CheckEdit()
        Me.cariAd = New DevExpress.XtraEditors.TextEdit()
        Me.baslikPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.klvyy = New System.Windows.Forms.Button()
        Me.CARI_TANITIM = New System.Windows.Forms.Label()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.PUAN_KART_TURU = New DevExpress.XtraEditors.LookUpEdit()
        Me.ON_ODEMELI_KART = New DevExpress.XtraEditors.CheckEdit()
        Me.kartNoTxt = New DevExpress.XtraEditors.TextEdit()
        Me.ERRR = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.FiyatAd_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ALT_PANEL.SuspendLayout()
        CType(Me.cariGrupTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.riskTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riskDavranisiTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.vergiDairesiTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vergiNoTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.telefonIsTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.telefonCepTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMS_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.ilIlce0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.adresText0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.ilIlce1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.adresText1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.ilIlce2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.adresText2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_TARIH.SuspendLayout()
        CType(Me.dogumGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dogumGunuTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.evlilikGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.evlilikGunuTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CARI_POS_FIS_NOTU_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.emailTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EMAIL_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cariAd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.baslikPanel.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.PUAN_KART_TURU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ON_ODEMELI_KART.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.kartNoTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ERRR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.ColumnCount = 2
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.2515!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.7485!))
        Me.ANA_PANEL.Controls.Add(Me.FiyatAd_txt, 1, 2)
        Me.ANA_PANEL.Controls.Add(Me.adres2, 0, 6)
        Me.ANA_PANEL.Controls.Add(Me.adres1, 0, 5)
        Me.ANA_PANEL.Controls.Add(Me.AD, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.ALT_PANEL, 1, 14)
        Me.ANA_PANEL.Controls.Add(Me.cariGrupTxt, 1, 1)
        Me.ANA_PANEL.Controls.Add(Me.VERGI_DAIRESI, 0, 8)
        Me.ANA_PANEL.Controls.Add(Me.TELEFON, 0, 9)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel1, 1, 7)
        Me.ANA_PANEL.Controls.Add(Me.RISK, 0, 7)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel2, 1, 8)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel3, 1, 9)
        Me.ANA_PANEL.Controls.Add(Me.CARI_GRUP, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.KART_NO, 0, 11)
        Me.ANA_PANEL.Controls.Add(Me.EMAIL, 0, 10)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel4, 1, 4)
        Me.ANA_PANEL.Controls.Add(Me.adres0, 0, 4)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel5, 1, 5)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel6, 1, 6)
        Me.ANA_PANEL.Controls.Add(Me.DOGUM_EVLILIK, 0, 12)
        Me.ANA_PANEL.Controls.Add(Me.STOK_FIYAT_AD, 0, 2)
        Me.ANA_PANEL.Controls.Add(Me.PANEL_TARIH, 1, 12)
        Me.ANA_PANEL.Controls.Add(Me.CARI_POS_FIS_NOTU, 0, 13)
        Me.ANA_PANEL.Controls.Add(Me.CARI_POS_FIS_NOTU_TXT, 1, 13)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel7, 1, 10)
        Me.ANA_PANEL.Controls.Add(Me.cariAd, 1, 3)
        Me.ANA_PANEL.Controls.Add(Me.baslikPanel, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel8, 1, 11)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.Padding = New System.Windows.Forms.Padding(2)
        Me.ANA_PANEL.RowCount = 15
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(794, 594)
        Me.ANA_PANEL.TabIndex = 0
        '
        'FiyatAd_txt
        '
        Me.FiyatAd_txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatAd_txt.Location = New System.Drawing.Point(196, 79)
        Me.FiyatAd_txt.Name = "FiyatAd_txt"
        Me.FiyatAd_txt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatAd_txt.Properties.Appearance.Options.UseFont = True
        Me.FiyatAd_txt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FiyatAd_txt.Size = New System.Drawing.Size(593, 28)
        Me.FiyatAd_txt.TabIndex = 15
        '
        'adres2
        '
        Me.adres2.AutoSize = True
        Me.adres2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres2.Enabled = False
        Me.adres2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.adres2.Location = New System.Drawing.Point(5, 241)
        Me.adres2.Name = "adres2"
        Me.adres2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.adres2.Size = New System.Drawing.Size(185, 42)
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
        Me.adres1.Location = New System.Drawing.Point(5, 193)
        Me.adres1.Name = "adres1"
        Me.adres1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.adres1.Size = New System.Drawing.Size(185, 42)
        Me.adres1.TabIndex = 5
        Me.adres1.Text = "EV_"
        Me.adres1.UseVisualStyleBackColor = True
        '
        'AD
        '
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Location = New System.Drawing.Point(5, 109)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(185, 33)
        Me.AD.TabIndex = 3
        Me.AD.Text = "AD"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ALT_PANEL
        '
        Me.ALT_PANEL.BackColor = System.Drawing.Color.White
        Me.ALT_PANEL.ColumnCount = 3
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ALT_PANEL.Controls.Add(Me.CARI_LISTE, 0, 0)
        Me.ALT_PANEL.Controls.Add(Me.VAZGEC, 2, 0)
        Me.ALT_PANEL.Controls.Add(Me.OK, 1, 0)
        Me.ALT_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ALT_PANEL.Location = New System.Drawing.Point(193, 539)
        Me.ALT_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ALT_PANEL.Name = "ALT_PANEL"
        Me.ALT_PANEL.RowCount = 1
        Me.ALT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ALT_PANEL.Size = New System.Drawing.Size(599, 54)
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
        Me.CARI_LISTE.Size = New System.Drawing.Size(196, 54)
        Me.CARI_LISTE.TabIndex = 28
        Me.CARI_LISTE.UseVisualStyleBackColor = False
        Me.CARI_LISTE.Visible = False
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
        Me.VAZGEC.Location = New System.Drawing.Point(398, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(199, 54)
        Me.VAZGEC.TabIndex = 1
        Me.VAZGEC.UseVisualStyleBackColor = False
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
        Me.OK.Location = New System.Drawing.Point(201, 0)
        Me.OK.Margin = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(196, 54)
        Me.OK.TabIndex = 0
        Me.OK.UseVisualStyleBackColor = False
        '
        'cariGrupTxt
        '
        Me.cariGrupTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cariGrupTxt.Location = New System.Drawing.Point(196, 46)
        Me.cariGrupTxt.Name = "cariGrupTxt"
        Me.cariGrupTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.cariGrupTxt.Properties.Appearance.Options.UseFont = True
        Me.cariGrupTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cariGrupTxt.Size = New System.Drawing.Size(593, 28)
        Me.cariGrupTxt.TabIndex = 14
        Me.cariGrupTxt.Tag = "CARI_GRUP"
        Me.cariGrupTxt.ToolTipTitle = "Z"
        '
        'VERGI_DAIRESI
        '
        Me.VERGI_DAIRESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VERGI_DAIRESI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VERGI_DAIRESI.Location = New System.Drawing.Point(5, 319)
        Me.VERGI_DAIRESI.Name = "VERGI_DAIRESI"
        Me.VERGI_DAIRESI.Size = New System.Drawing.Size(185, 33)
        Me.VERGI_DAIRESI.TabIndex = 8
        Me.VERGI_DAIRESI.Text = "vergidairesi"
        Me.VERGI_DAIRESI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON
        '
        Me.TELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON.Location = New System.Drawing.Point(5, 352)
        Me.TELEFON.Name = "TELEFON"
        Me.TELEFON.Size = New System.Drawing.Size(185, 33)
        Me.TELEFON.TabIndex = 9
        Me.TELEFON.Text = "TELEFON"
        Me.TELEFON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.11686!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.88314!))
        Me.TableLayoutPanel1.Controls.Add(Me.riskTxt, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.riskDavranisiTxt, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(193, 286)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(599, 33)
        Me.TableLayoutPanel1.TabIndex = 20
        '
        'riskTxt
        '
        Me.riskTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.riskTxt.Location = New System.Drawing.Point(3, 3)
        Me.riskTxt.Name = "riskTxt"
        Me.riskTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.riskTxt.Properties.Appearance.Options.UseFont = True
        Me.riskTxt.Properties.Mask.BeepOnError = True
        Me.riskTxt.Properties.Mask.EditMask = "n2"
        Me.riskTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.riskTxt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.riskTxt.Size = New System.Drawing.Size(413, 28)
        Me.riskTxt.TabIndex = 0
        '
        'riskDavranisiTxt
        '
        Me.riskDavranisiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.riskDavranisiTxt.Location = New System.Drawing.Point(422, 3)
        Me.riskDavranisiTxt.Name = "riskDavranisiTxt"
        Me.riskDavranisiTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.riskDavranisiTxt.Properties.Appearance.Options.UseFont = True
        Me.riskDavranisiTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riskDavranisiTxt.Size = New System.Drawing.Size(174, 28)
        Me.riskDavranisiTxt.TabIndex = 1
        '
        'RISK
        '
        Me.RISK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RISK.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RISK.Location = New System.Drawing.Point(5, 286)
        Me.RISK.Name = "RISK"
        Me.RISK.Size = New System.Drawing.Size(185, 33)
        Me.RISK.TabIndex = 7
        Me.RISK.Text = "RISK"
        Me.RISK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.94991!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.05008!))
        Me.TableLayoutPanel2.Controls.Add(Me.vergiDairesiTxt, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.vergiNoTxt, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(193, 319)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(599, 33)
        Me.TableLayoutPanel2.TabIndex = 21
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
        'vergiNoTxt
        '
        Me.vergiNoTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vergiNoTxt.Location = New System.Drawing.Point(422, 3)
        Me.vergiNoTxt.Name = "vergiNoTxt"
        Me.vergiNoTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.vergiNoTxt.Properties.Appearance.Options.UseFont = True
        Me.vergiNoTxt.Size = New System.Drawing.Size(174, 28)
        Me.vergiNoTxt.TabIndex = 1
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.52711!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.72454!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.88314!))
        Me.TableLayoutPanel3.Controls.Add(Me.telefonIsTxt, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.telefonCepTxt, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.SMS_ALMAZ, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(193, 352)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(599, 33)
        Me.TableLayoutPanel3.TabIndex = 22
        '
        'telefonIsTxt
        '
        Me.telefonIsTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonIsTxt.EditValue = ""
        Me.telefonIsTxt.Location = New System.Drawing.Point(3, 3)
        Me.telefonIsTxt.Name = "telefonIsTxt"
        Me.telefonIsTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.telefonIsTxt.Properties.Appearance.Options.UseFont = True
        Me.telefonIsTxt.Properties.Mask.BeepOnError = True
        Me.telefonIsTxt.Properties.Mask.EditMask = "(999) 000-0000"
        Me.telefonIsTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.telefonIsTxt.Size = New System.Drawing.Size(206, 28)
        Me.telefonIsTxt.TabIndex = 0
        '
        'telefonCepTxt
        '
        Me.telefonCepTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonCepTxt.Location = New System.Drawing.Point(215, 3)
        Me.telefonCepTxt.Name = "telefonCepTxt"
        Me.telefonCepTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.telefonCepTxt.Properties.Appearance.Options.UseFont = True
        Me.telefonCepTxt.Properties.Mask.BeepOnError = True
        Me.telefonCepTxt.Properties.Mask.EditMask = "(999) 000-0000"
        Me.telefonCepTxt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.telefonCepTxt.Size = New System.Drawing.Size(201, 28)
        Me.telefonCepTxt.TabIndex = 1
        '
        'SMS_ALMAZ
        '
        Me.SMS_ALMAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SMS_ALMAZ.Location = New System.Drawing.Point(422, 3)
        Me.SMS_ALMAZ.Name = "SMS_ALMAZ"
        Me.SMS_ALMAZ.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SMS_ALMAZ.Properties.Appearance.Options.UseFont = True
        Me.SMS_ALMAZ.Properties.Caption = "SMS_ALMAZ"
        Me.SMS_ALMAZ.Size = New System.Drawing.Size(174, 27)
        Me.SMS_ALMAZ.TabIndex = 2
        '
        'CARI_GRUP
        '
        Me.CARI_GRUP.AutoSize = True
        Me.CARI_GRUP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_GRUP.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GRUP.Location = New System.Drawing.Point(5, 43)
        Me.CARI_GRUP.Name = "CARI_GRUP"
        Me.CARI_GRUP.Size = New System.Drawing.Size(185, 33)
        Me.CARI_GRUP.TabIndex = 1
        Me.CARI_GRUP.Text = "CARI_GRUP"
        Me.CARI_GRUP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KART_NO
        '
        Me.KART_NO.AutoSize = True
        Me.KART_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KART_NO.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KART_NO.Location = New System.Drawing.Point(5, 418)
        Me.KART_NO.Name = "KART_NO"
        Me.KART_NO.Size = New System.Drawing.Size(185, 33)
        Me.KART_NO.TabIndex = 11
        Me.KART_NO.Text = "Kart no"
        Me.KART_NO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EMAIL
        '
        Me.EMAIL.AutoSize = True
        Me.EMAIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EMAIL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EMAIL.Location = New System.Drawing.Point(5, 385)
        Me.EMAIL.Name = "EMAIL"
        Me.EMAIL.Size = New System.Drawing.Size(185, 33)
        Me.EMAIL.TabIndex = 10
        Me.EMAIL.Text = "EMAIL"
        Me.EMAIL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.ilIlce0, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.adresText0, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(193, 142)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(599, 48)
        Me.TableLayoutPanel4.TabIndex = 17
        '
        'ilIlce0
        '
        Me.ilIlce0.Location = New System.Drawing.Point(422, 10)
        Me.ilIlce0.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.ilIlce0.Name = "ilIlce0"
        Me.ilIlce0.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ilIlce0.Properties.Appearance.Options.UseFont = True
        Me.ilIlce0.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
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
        Me.adresText0.Size = New System.Drawing.Size(413, 42)
        Me.adresText0.TabIndex = 0
        '
        'adres0
        '
        Me.adres0.AutoSize = True
        Me.adres0.Checked = True
        Me.adres0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres0.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.adres0.Location = New System.Drawing.Point(5, 145)
        Me.adres0.Name = "adres0"
        Me.adres0.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.adres0.Size = New System.Drawing.Size(185, 42)
        Me.adres0.TabIndex = 4
        Me.adres0.TabStop = True
        Me.adres0.Text = "IS_"
        Me.adres0.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.ilIlce1, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.adresText1, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(193, 190)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(599, 48)
        Me.TableLayoutPanel5.TabIndex = 18
        '
        'ilIlce1
        '
        Me.ilIlce1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilIlce1.Location = New System.Drawing.Point(422, 9)
        Me.ilIlce1.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.ilIlce1.Name = "ilIlce1"
        Me.ilIlce1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ilIlce1.Properties.Appearance.Options.UseFont = True
        Me.ilIlce1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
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
        Me.adresText1.Size = New System.Drawing.Size(413, 42)
        Me.adresText1.TabIndex = 0
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.ilIlce2, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.adresText2, 0, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(193, 238)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(599, 48)
        Me.TableLayoutPanel6.TabIndex = 19
        '
        'ilIlce2
        '
        Me.ilIlce2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilIlce2.Location = New System.Drawing.Point(422, 9)
        Me.ilIlce2.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.ilIlce2.Name = "ilIlce2"
        Me.ilIlce2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ilIlce2.Properties.Appearance.Options.UseFont = True
        Me.ilIlce2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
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
        Me.adresText2.Size = New System.Drawing.Size(413, 42)
        Me.adresText2.TabIndex = 0
        '
        'DOGUM_EVLILIK
        '
        Me.DOGUM_EVLILIK.AutoSize = True
        Me.DOGUM_EVLILIK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DOGUM_EVLILIK.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DOGUM_EVLILIK.Location = New System.Drawing.Point(5, 451)
        Me.DOGUM_EVLILIK.Name = "DOGUM_EVLILIK"
        Me.DOGUM_EVLILIK.Size = New System.Drawing.Size(185, 33)
        Me.DOGUM_EVLILIK.TabIndex = 12
        Me.DOGUM_EVLILIK.Text = "DOGUMGUNU"
        Me.DOGUM_EVLILIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'STOK_FIYAT_AD
        '
        Me.STOK_FIYAT_AD.AutoSize = True
        Me.STOK_FIYAT_AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.STOK_FIYAT_AD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.STOK_FIYAT_AD.Location = New System.Drawing.Point(5, 76)
        Me.STOK_FIYAT_AD.Name = "STOK_FIYAT_AD"
        Me.STOK_FIYAT_AD.Size = New System.Drawing.Size(185, 33)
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
        Me.PANEL_TARIH.Location = New System.Drawing.Point(193, 451)
        Me.PANEL_TARIH.Margin = New System.Windows.Forms.Padding(0)
        Me.PANEL_TARIH.Name = "PANEL_TARIH"
        Me.PANEL_TARIH.RowCount = 1
        Me.PANEL_TARIH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PANEL_TARIH.Size = New System.Drawing.Size(599, 33)
        Me.PANEL_TARIH.TabIndex = 25
        '
        'dogumGunuTxt
        '
        Me.dogumGunuTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dogumGunuTxt.EditValue = Nothing
        Me.dogumGunuTxt.Location = New System.Drawing.Point(3, 3)
        Me.dogumGunuTxt.Name = "dogumGunuTxt"
        Me.dogumGunuTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dogumGunuTxt.Properties.Appearance.Options.UseFont = True
        Me.dogumGunuTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dogumGunuTxt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dogumGunuTxt.Size = New System.Drawing.Size(293, 28)
        Me.dogumGunuTxt.TabIndex = 0
        Me.dogumGunuTxt.Tag = "DOGUMGUNU"
        '
        'evlilikGunuTxt
        '
        Me.evlilikGunuTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.evlilikGunuTxt.EditValue = Nothing
        Me.evlilikGunuTxt.Location = New System.Drawing.Point(302, 3)
        Me.evlilikGunuTxt.Name = "evlilikGunuTxt"
        Me.evlilikGunuTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.evlilikGunuTxt.Properties.Appearance.Options.UseFont = True
        Me.evlilikGunuTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.evlilikGunuTxt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.evlilikGunuTxt.Size = New System.Drawing.Size(294, 28)
        Me.evlilikGunuTxt.TabIndex = 1
        Me.evlilikGunuTxt.Tag = "EVLILIKGUNU"
        '
        'CARI_POS_FIS_NOTU
        '
        Me.CARI_POS_FIS_NOTU.AutoSize = True
        Me.CARI_POS_FIS_NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_POS_FIS_NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_POS_FIS_NOTU.Location = New System.Drawing.Point(5, 484)
        Me.CARI_POS_FIS_NOTU.Name = "CARI_POS_FIS_NOTU"
        Me.CARI_POS_FIS_NOTU.Size = New System.Drawing.Size(185, 55)
        Me.CARI_POS_FIS_NOTU.TabIndex = 13
        Me.CARI_POS_FIS_NOTU.Text = "CARI_NOT"
        Me.CARI_POS_FIS_NOTU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CARI_POS_FIS_NOTU_TXT
        '
        Me.CARI_POS_FIS_NOTU_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_POS_FIS_NOTU_TXT.EditValue = ""
        Me.CARI_POS_FIS_NOTU_TXT.Location = New System.Drawing.Point(196, 487)
        Me.CARI_POS_FIS_NOTU_TXT.Name = "CARI_POS_FIS_NOTU_TXT"
        Me.CARI_POS_FIS_NOTU_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_POS_FIS_NOTU_TXT.Properties.Appearance.Options.UseFont = True
        Me.CARI_POS_FIS_NOTU_TXT.Size = New System.Drawing.Size(593, 49)
        Me.CARI_POS_FIS_NOTU_TXT.TabIndex = 26
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.11686!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.88314!))
        Me.TableLayoutPanel7.Controls.Add(Me.emailTxt, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.EMAIL_ALMAZ, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(193, 385)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(599, 33)
        Me.TableLayoutPanel7.TabIndex = 23
        '
        'emailTxt
        '
        Me.emailTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.emailTxt.Location = New System.Drawing.Point(3, 3)
        Me.emailTxt.Name = "emailTxt"
        Me.emailTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.emailTxt.Properties.Appearance.Options.UseFont = True
        Me.emailTxt.Size = New System.Drawing.Size(413, 28)
        Me.emailTxt.TabIndex = 0
        '
        'EMAIL_ALMAZ
        '
        Me.EMAIL_ALMAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EMAIL_ALMAZ.Location = New System.Drawing.Point(422, 3)
        Me.EMAIL_ALMAZ.Name = "EMAIL_ALMAZ"
        Me.EMAIL_ALMAZ.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.EMAIL_ALMAZ.Properties.Appearance.Options.UseFont = True
        Me.EMAIL_ALMAZ.Properties.Caption = "EMAIL_ALMAZ"
        Me.EMAIL_ALMAZ.Size = New System.Drawing.Size(174, 27)
        Me.EMAIL_ALMAZ.TabIndex = 1
        '
        'cariAd
        '
        Me.cariAd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cariAd.Location = New System.Drawing.Point(196, 112)
        Me.cariAd.Name = "cariAd"
        Me.cariAd.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cariAd.Properties.Appearance.Options.UseFont = True
        Me.cariAd.Size = New System.Drawing.Size(593, 28)
        Me.cariAd.TabIndex = 16
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.ANA_PANEL.SetColumnSpan(Me.baslikPanel, 2)
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 89.11392!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.88608!))
        Me.baslikPanel.Controls.Add(Me.klvyy, 1, 0)
        Me.baslikPanel.Controls.Add(Me.CARI_TANITIM, 0, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(2, 2)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(790, 41)
        Me.baslikPanel.TabIndex = 0
        '
        'klvyy
        '
        Me.klvyy.BackColor = System.Drawing.Color.White
        Me.klvyy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klvyy.FlatAppearance.BorderSize = 0
        Me.klvyy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klvyy.Image = My.Resources.Resources.keyboard
        Me.klvyy.Location = New System.Drawing.Point(703, 0)
        Me.klvyy.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.klvyy.Name = "klvyy"
        Me.klvyy.Size = New System.Drawing.Size(87, 40)
        Me.klvyy.TabIndex = 1
        Me.klvyy.UseVisualStyleBackColor = False
        '
        'CARI_TANITIM
        '
        Me.CARI_TANITIM.BackColor = System.Drawing.Color.White
        Me.CARI_TANITIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_TANITIM.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.CARI_TANITIM.ForeColor = System.Drawing.Color.Crimson
        Me.CARI_TANITIM.Location = New System.Drawing.Point(0, 0)
        Me.CARI_TANITIM.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.CARI_TANITIM.Name = "CARI_TANITIM"
        Me.CARI_TANITIM.Size = New System.Drawing.Size(703, 40)
        Me.CARI_TANITIM.TabIndex = 0
        Me.CARI_TANITIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 3
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.36728!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.71619!))
        Me.TableLayoutPanel8.Controls.Add(Me.PUAN_KART_TURU, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.ON_ODEMELI_KART, 2, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.kartNoTxt, 0, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(193, 418)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(599, 33)
        Me.TableLayoutPanel8.TabIndex = 28
        '
        'PUAN_KART_TURU
        '
        Me.PUAN_KART_TURU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PUAN_KART_TURU.Location = New System.Drawing.Point(302, 3)
        Me.PUAN_KART_TURU.Name = "PUAN_KART_TURU"
        Me.PUAN_KART_TURU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PUAN_KART_TURU.Properties.Appearance.Options.UseFont = True
        Me.PUAN_KART_TURU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PUAN_KART_TURU.Size = New System.Drawing.Size(115, 28)
        Me.PUAN_KART_TURU.TabIndex = 26
        '
        'ON_ODEMELI_KART
        '
        Me.ON_ODEMELI_KART.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ON_ODEMELI_KART.Location = New System.Drawing.Point(423, 3)
        Me.ON_ODEMELI_KART.Name = "ON_ODEMELI_KART"
        Me.ON_ODEMELI_KART.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.ON_ODEMELI_KART.Properties.Appearance.Options.UseFont = True
        Me.ON_ODEMELI_KART.Properties.Caption = "ON_ODEMELI_KART"
        Me.ON_ODEMELI_KART.Size = New System.Drawing.Size(173, 27)
        Me.ON_ODEMELI_KART.TabIndex = 25
        '
        'kartNoTxt
        '
        Me.kartNoTxt.Location = New System.Drawing.Point(3, 3)
        Me.kartNoTxt.Name = "kartNoTxt"
        Me.kartNoTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kartNoTxt.Properties.Appearance.Options.UseFont = True
        Me.kartNoTxt.Size = New System.Drawing.Size(293, 28)
        Me.kartNoTxt.TabIndex = 24
        Me.kartNoTxt.Tag = "0"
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
        Me.ClientSize = New System.Drawing.Size(794, 594)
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
        Me.ALT_PANEL.ResumeLayout(False)
        CType(Me.cariGrupTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.riskTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riskDavranisiTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.vergiDairesiTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vergiNoTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.telefonIsTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.telefonCepTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMS_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.ilIlce0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.adresText0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        CType(Me.ilIlce1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.adresText1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel6.ResumeLayout(False)
        CType(Me.ilIlce2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.adresText2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_TARIH.ResumeLayout(False)
        CType(Me.dogumGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dogumGunuTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.evlilikGunuTxt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.evlilikGunuTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CARI_POS_FIS_NOTU_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel7.ResumeLayout(False)
        CType(Me.emailTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EMAIL_ALMAZ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cariAd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.baslikPanel.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        CType(Me.PUAN_KART_TURU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ON_ODEMELI_KART.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.kartNoTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ERRR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TELEFON As System.Windows.Forms.Label
    Friend WithEvents kartNoTxt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TableLayoutPanel4 As P_POS.MyTableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As P_POS.MyTableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As P_POS.MyTableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As P_POS.MyTableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
End Class
