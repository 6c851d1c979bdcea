' InitializeComponent of the payment screen (TahsilatFrm): the payment page (amounts, keypad, banknote and
' payment-type buttons) and the document page (document type, serial, number, tax and customer fields).
Partial Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ana_panel = New P_POS.MyTableLayoutPanel()
        Me.TABKONTROL = New DevExpress.XtraTab.XtraTabControl()
        Me.FIS = New DevExpress.XtraTab.XtraTabPage()
        Me.DIGER = New DevExpress.XtraTab.XtraTabPage()
        Me.ILKPANEL = New P_POS.MyTableLayoutPanel()
        Me.tutar_panel = New P_POS.MyTableLayoutPanel()
        Me.txtTahsilIcinGelenTutar = New P_POS.MyNumericLabelControl()
        Me.TUTAR = New System.Windows.Forms.Label()
        Me.txtTahsilatTutari = New DevExpress.XtraEditors.TextEdit()
        Me.tutarDovizPanel = New P_POS.MyTableLayoutPanel()
        Me.TahsilatDoviz = New DevExpress.XtraEditors.LookUpEdit()
        Me.TahsilatDovizKur = New P_POS.MyDovizLabel()
        Me.PARA = New System.Windows.Forms.Label()
        Me.txtParaTutari = New DevExpress.XtraEditors.TextEdit()
        Me.ParaUstuDovizKur = New P_POS.MyDovizLabel()
        Me.PARAUSTU = New System.Windows.Forms.Label()
        Me.txtParaUstuTutar = New DevExpress.XtraEditors.TextEdit()
        Me.ParaUstuDoviz = New DevExpress.XtraEditors.LookUpEdit()
        Me.YEREL_PARA_TURU = New System.Windows.Forms.Label()
        Me.txtYerelParaUstu = New System.Windows.Forms.Label()
        Me.D6 = New P_POS.MyNumericLabelControl()
        Me.D1 = New P_POS.MyNumericLabelControl()
        Me.D2 = New P_POS.MyNumericLabelControl()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.bn1 = New System.Windows.Forms.Button()
        Me.bn5 = New System.Windows.Forms.Button()
        Me.bn10 = New System.Windows.Forms.Button()
        Me.bn20 = New System.Windows.Forms.Button()
        Me.bn50 = New System.Windows.Forms.Button()
        Me.bn100 = New System.Windows.Forms.Button()
        Me.bn200 = New System.Windows.Forms.Button()
        Me.rakam_panel = New P_POS.MyTableLayoutPanel()
        Me.b7 = New System.Windows.Forms.Button()
        Me.b8 = New System.Windows.Forms.Button()
        Me.b9 = New System.Windows.Forms.Button()
        Me.C = New System.Windows.Forms.Button()
        Me.b4 = New System.Windows.Forms.Button()
        Me.b5 = New System.Windows.Forms.Button()
        Me.b6 = New System.Windows.Forms.Button()
        Me.S2 = New System.Windows.Forms.Button()
        Me.b1 = New System.Windows.Forms.Button()
        Me.b2 = New System.Windows.Forms.Button()
        Me.b3 = New System.Windows.Forms.Button()
        Me.CP = New System.Windows.Forms.Button()
        Me.b0 = New System.Windows.Forms.Button()
        Me.bn = New System.Windows.Forms.Button()
        Me.ODEME_IPTAL = New System.Windows.Forms.Button()
        Me.S1 = New System.Windows.Forms.Button()
        Me.birBolu2 = New System.Windows.Forms.Button()
        Me.birBolu3 = New System.Windows.Forms.Button()
        Me.birBolu4 = New System.Windows.Forms.Button()
        Me.birBolun = New System.Windows.Forms.Button()
        Me.TAHSILAT_INDIRIMI = New System.Windows.Forms.Button()
        Me.KLAVYE_XX = New System.Windows.Forms.Button()
        Me.panelKartlar = New P_POS.MyTableLayoutPanel()
        Me.DIGER_PANEL = New P_POS.MyTableLayoutPanel()
        Me.BELGE_TIPI = New System.Windows.Forms.Label()
        Me.fistipiPanel = New P_POS.MyTableLayoutPanel()
        Me.FisTipiTxt = New DevExpress.XtraEditors.LookUpEdit()
        Me.E_FATURA_MEKELLEFIDIR = New System.Windows.Forms.Label()
        Me.SERI_NO = New System.Windows.Forms.Label()
        Me.serinoPanel = New P_POS.MyTableLayoutPanel()
        Me.txtSeriNoTxt = New DevExpress.XtraEditors.TextEdit()
        Me.BELGE_NUMARASI = New System.Windows.Forms.Label()
        Me.txtFisNumarasiTxt = New DevExpress.XtraEditors.TextEdit()
        Me.VERGI_NUMARASI = New System.Windows.Forms.Label()
        Me.VERGI_PANEL = New P_POS.MyTableLayoutPanel()
        Me.txtVergiNumarasiTxt = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtENAZ_7_KAREKTER = New System.Windows.Forms.Label()
        Me.txtONVEYA_11_KAREKTER = New System.Windows.Forms.Label()
        Me.txtMusteriTipiLbl = New System.Windows.Forms.Label()
        Me.txtMusteriAdiTxt = New DevExpress.XtraEditors.TextEdit()
        Me.VERGI_DAIRESI_A = New System.Windows.Forms.Label()
        Me.txtVergiDairesiTxt = New DevExpress.XtraEditors.TextEdit()
        Me.ADRES = New System.Windows.Forms.Label()
        Me.txtAdresTxt = New DevExpress.XtraEditors.TextEdit()
        Me.ULKE = New System.Windows.Forms.Label()
        Me.SearchLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.UlkeTxt = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.PASAPORT_NO = New System.Windows.Forms.Label()
        Me.txtPASAPORT_NO_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.PASAPORT_TARIH = New System.Windows.Forms.Label()
        Me.PASAPORT_TARIH_TXT = New DevExpress.XtraEditors.DateEdit()
        Me.TELEFON = New System.Windows.Forms.Label()
        Me.txtTELEFON = New DevExpress.XtraEditors.TextEdit()
        Me.EMAIL = New System.Windows.Forms.Label()
        Me.txtEmailTxt = New DevExpress.XtraEditors.TextEdit()
        Me.VERGI_NUMARASI_TEXT = New DevExpress.XtraEditors.ButtonEdit()
        Me.MUSTERI_AD_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.EMAIL_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.FIS_TIPI_TXT = New DevExpress.XtraEditors.LookUpEdit()
        Me.VERGI_DAIRESI_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.ADRES_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.MUSTERI_TIPI_XX = New System.Windows.Forms.Label()
        Me.OZEL_KOD_1 = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.FIS_OZEL_KOD = New System.Windows.Forms.Label()
        Me.KARTLAR = New System.Windows.Forms.TableLayoutPanel()
        Me.DOVIZLER = New System.Windows.Forms.TableLayoutPanel()
        Me.P_KUR = New System.Windows.Forms.Label()
        Me.P_DOVIZ_AD = New DevExpress.XtraEditors.LookUpEdit()
        Me.PARA_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.TUTAR_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.DOVIZ_AD = New DevExpress.XtraEditors.LookUpEdit()
        Me.KUR = New System.Windows.Forms.Label()
        Me.GELEN_TUTAR = New System.Windows.Forms.Label()
        Me.TL_TXT = New System.Windows.Forms.Label()
        Me.PARAUSTU_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.FIS_NUMARASI_TEXT = New DevExpress.XtraEditors.TextEdit()
        Me.SERI_NO_TEXT = New DevExpress.XtraEditors.TextEdit()
        Me.ENAZ_7_KAREKTER = New System.Windows.Forms.Label()
        Me.ONVEYA_11_KAREKTER = New System.Windows.Forms.Label()
        Me.TolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TOL_TIP = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.TABKONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ana_panel.SuspendLayout()
        Me.FIS.SuspendLayout()
        Me.DIGER.SuspendLayout()
        Me.ILKPANEL.SuspendLayout()
        Me.tutar_panel.SuspendLayout()
        Me.tutarDovizPanel.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.rakam_panel.SuspendLayout()
        Me.panelKartlar.SuspendLayout()
        Me.DIGER_PANEL.SuspendLayout()
        Me.fistipiPanel.SuspendLayout()
        Me.serinoPanel.SuspendLayout()
        Me.VERGI_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ana_panel
        '
        Me.ana_panel.ColumnCount = 1
        Me.ana_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ana_panel.Controls.Add(Me.TABKONTROL, 0, 0)
        Me.ana_panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ana_panel.Margin = New System.Windows.Forms.Padding(0)
        Me.ana_panel.Name = "ana_panel"
        Me.ana_panel.RowCount = 1
        Me.ana_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ana_panel.BackColor = System.Drawing.Color.White
        '
        'TABKONTROL
        '
        Me.TABKONTROL.CustomHeaderButtons.AddRange(New DevExpress.XtraTab.Buttons.CustomHeaderButton() {New DevExpress.XtraTab.Buttons.CustomHeaderButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Close)})
        Me.TABKONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TABKONTROL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TABKONTROL.Name = "TABKONTROL"
        Me.TABKONTROL.SelectedTabPage = Me.FIS
        Me.TABKONTROL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.FIS, Me.DIGER})
        '
        'FIS
        '
        Me.FIS.Controls.Add(Me.ILKPANEL)
        Me.FIS.Name = "FIS"
        Me.FIS.Text = "Fis"
        '
        'DIGER
        '
        Me.DIGER.Controls.Add(Me.DIGER_PANEL)
        Me.DIGER.Name = "DIGER"
        Me.DIGER.Text = "Diger"
        '
        'ILKPANEL
        '
        Me.ILKPANEL.ColumnCount = 2
        Me.ILKPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ILKPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 340.0!))
        Me.ILKPANEL.Controls.Add(Me.tutar_panel, 0, 0)
        Me.ILKPANEL.Controls.Add(Me.rakam_panel, 1, 0)
        Me.ILKPANEL.Controls.Add(Me.panelKartlar, 0, 1)
        Me.ILKPANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ILKPANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ILKPANEL.Name = "ILKPANEL"
        Me.ILKPANEL.RowCount = 2
        Me.ILKPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ILKPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.ILKPANEL.BackColor = System.Drawing.Color.White
        Me.ILKPANEL.SetColumnSpan(Me.panelKartlar, 2)
        '
        'tutar_panel
        '
        Me.tutar_panel.ColumnCount = 3
        Me.tutar_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tutar_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tutar_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tutar_panel.Controls.Add(Me.txtTahsilIcinGelenTutar, 0, 0)
        Me.tutar_panel.Controls.Add(Me.TUTAR, 0, 1)
        Me.tutar_panel.Controls.Add(Me.txtTahsilatTutari, 1, 1)
        Me.tutar_panel.Controls.Add(Me.tutarDovizPanel, 2, 1)
        Me.tutar_panel.Controls.Add(Me.PARA, 0, 2)
        Me.tutar_panel.Controls.Add(Me.txtParaTutari, 1, 2)
        Me.tutar_panel.Controls.Add(Me.ParaUstuDovizKur, 2, 2)
        Me.tutar_panel.Controls.Add(Me.PARAUSTU, 0, 3)
        Me.tutar_panel.Controls.Add(Me.txtParaUstuTutar, 1, 3)
        Me.tutar_panel.Controls.Add(Me.ParaUstuDoviz, 2, 3)
        Me.tutar_panel.Controls.Add(Me.YEREL_PARA_TURU, 0, 4)
        Me.tutar_panel.Controls.Add(Me.txtYerelParaUstu, 1, 4)
        Me.tutar_panel.Controls.Add(Me.D6, 2, 4)
        Me.tutar_panel.Controls.Add(Me.D1, 0, 5)
        Me.tutar_panel.Controls.Add(Me.D2, 1, 5)
        Me.tutar_panel.Controls.Add(Me.baslikPanel, 0, 6)
        Me.tutar_panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tutar_panel.Margin = New System.Windows.Forms.Padding(0)
        Me.tutar_panel.Name = "tutar_panel"
        Me.tutar_panel.RowCount = 7
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tutar_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tutar_panel.SetColumnSpan(Me.txtTahsilIcinGelenTutar, 3)
        Me.tutar_panel.SetColumnSpan(Me.baslikPanel, 3)
        '
        'txtTahsilIcinGelenTutar
        '
        Me.txtTahsilIcinGelenTutar.Appearance.Options.UseTextOptions = True
        Me.txtTahsilIcinGelenTutar.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtTahsilIcinGelenTutar.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.txtTahsilIcinGelenTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTahsilIcinGelenTutar.Name = "txtTahsilIcinGelenTutar"
        Me.txtTahsilIcinGelenTutar.Appearance.ForeColor = System.Drawing.Color.Crimson
        Me.txtTahsilIcinGelenTutar.Appearance.Options.UseForeColor = True
        Me.txtTahsilIcinGelenTutar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTahsilIcinGelenTutar.Text = "0.00"
        '
        'TUTAR
        '
        Me.TUTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TUTAR.ForeColor = System.Drawing.Color.DimGray
        Me.TUTAR.Name = "TUTAR"
        Me.TUTAR.Text = "TUTAR"
        Me.TUTAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TUTAR.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'txtTahsilatTutari
        '
        Me.txtTahsilatTutari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTahsilatTutari.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtTahsilatTutari.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtTahsilatTutari.Name = "txtTahsilatTutari"
        Me.txtTahsilatTutari.TabIndex = 0
        '
        'tutarDovizPanel
        '
        Me.tutarDovizPanel.ColumnCount = 2
        Me.tutarDovizPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tutarDovizPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tutarDovizPanel.Controls.Add(Me.TahsilatDoviz, 0, 0)
        Me.tutarDovizPanel.Controls.Add(Me.TahsilatDovizKur, 1, 0)
        Me.tutarDovizPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tutarDovizPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.tutarDovizPanel.Name = "tutarDovizPanel"
        Me.tutarDovizPanel.RowCount = 1
        Me.tutarDovizPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'TahsilatDoviz
        '
        Me.TahsilatDoviz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TahsilatDoviz.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TahsilatDoviz.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.TahsilatDoviz.Name = "TahsilatDoviz"
        '
        'TahsilatDovizKur
        '
        Me.TahsilatDovizKur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TahsilatDovizKur.Name = "TahsilatDovizKur"
        Me.TahsilatDovizKur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PARA
        '
        Me.PARA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PARA.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PARA.ForeColor = System.Drawing.Color.DimGray
        Me.PARA.Name = "PARA"
        Me.PARA.Text = "PARA"
        Me.PARA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PARA.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'txtParaTutari
        '
        Me.txtParaTutari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParaTutari.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtParaTutari.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtParaTutari.Name = "txtParaTutari"
        Me.txtParaTutari.TabIndex = 1
        '
        'ParaUstuDovizKur
        '
        Me.ParaUstuDovizKur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ParaUstuDovizKur.Name = "ParaUstuDovizKur"
        Me.ParaUstuDovizKur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PARAUSTU
        '
        Me.PARAUSTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PARAUSTU.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PARAUSTU.ForeColor = System.Drawing.Color.DimGray
        Me.PARAUSTU.Name = "PARAUSTU"
        Me.PARAUSTU.Text = "PARA USTU"
        Me.PARAUSTU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PARAUSTU.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'txtParaUstuTutar
        '
        Me.txtParaUstuTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParaUstuTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtParaUstuTutar.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtParaUstuTutar.Name = "txtParaUstuTutar"
        Me.txtParaUstuTutar.TabIndex = 2
        '
        'ParaUstuDoviz
        '
        Me.ParaUstuDoviz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ParaUstuDoviz.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ParaUstuDoviz.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.ParaUstuDoviz.Name = "ParaUstuDoviz"
        '
        'YEREL_PARA_TURU
        '
        Me.YEREL_PARA_TURU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YEREL_PARA_TURU.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YEREL_PARA_TURU.ForeColor = System.Drawing.Color.DimGray
        Me.YEREL_PARA_TURU.Name = "YEREL_PARA_TURU"
        Me.YEREL_PARA_TURU.Text = "TL"
        Me.YEREL_PARA_TURU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYerelParaUstu
        '
        Me.txtYerelParaUstu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtYerelParaUstu.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtYerelParaUstu.ForeColor = System.Drawing.Color.Crimson
        Me.txtYerelParaUstu.Name = "txtYerelParaUstu"
        Me.txtYerelParaUstu.Text = ""
        Me.txtYerelParaUstu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'D6
        '
        Me.D6.Appearance.Options.UseTextOptions = True
        Me.D6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.D6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D6.Name = "D6"
        '
        'D1
        '
        Me.D1.Appearance.Options.UseTextOptions = True
        Me.D1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.D1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D1.Name = "D1"
        '
        'D2
        '
        Me.D2.Appearance.Options.UseTextOptions = True
        Me.D2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.D2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D2.Name = "D2"
        Me.D2.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 7
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.baslikPanel.Controls.Add(Me.bn1, 0, 0)
        Me.baslikPanel.Controls.Add(Me.bn5, 1, 0)
        Me.baslikPanel.Controls.Add(Me.bn10, 2, 0)
        Me.baslikPanel.Controls.Add(Me.bn20, 3, 0)
        Me.baslikPanel.Controls.Add(Me.bn50, 4, 0)
        Me.baslikPanel.Controls.Add(Me.bn100, 5, 0)
        Me.baslikPanel.Controls.Add(Me.bn200, 6, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'bn1
        '
        Me.bn1.BackColor = System.Drawing.Color.SeaGreen
        Me.bn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn1.FlatAppearance.BorderSize = 0
        Me.bn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn1.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn1.ForeColor = System.Drawing.Color.White
        Me.bn1.Margin = New System.Windows.Forms.Padding(1)
        Me.bn1.Name = "bn1"
        Me.bn1.TabStop = False
        Me.bn1.Text = "1"
        Me.bn1.UseVisualStyleBackColor = False
        '
        'bn5
        '
        Me.bn5.BackColor = System.Drawing.Color.SeaGreen
        Me.bn5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn5.FlatAppearance.BorderSize = 0
        Me.bn5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn5.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn5.ForeColor = System.Drawing.Color.White
        Me.bn5.Margin = New System.Windows.Forms.Padding(1)
        Me.bn5.Name = "bn5"
        Me.bn5.TabStop = False
        Me.bn5.Text = "5"
        Me.bn5.UseVisualStyleBackColor = False
        '
        'bn10
        '
        Me.bn10.BackColor = System.Drawing.Color.SeaGreen
        Me.bn10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn10.FlatAppearance.BorderSize = 0
        Me.bn10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn10.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn10.ForeColor = System.Drawing.Color.White
        Me.bn10.Margin = New System.Windows.Forms.Padding(1)
        Me.bn10.Name = "bn10"
        Me.bn10.TabStop = False
        Me.bn10.Text = "10"
        Me.bn10.UseVisualStyleBackColor = False
        '
        'bn20
        '
        Me.bn20.BackColor = System.Drawing.Color.SeaGreen
        Me.bn20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn20.FlatAppearance.BorderSize = 0
        Me.bn20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn20.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn20.ForeColor = System.Drawing.Color.White
        Me.bn20.Margin = New System.Windows.Forms.Padding(1)
        Me.bn20.Name = "bn20"
        Me.bn20.TabStop = False
        Me.bn20.Text = "20"
        Me.bn20.UseVisualStyleBackColor = False
        '
        'bn50
        '
        Me.bn50.BackColor = System.Drawing.Color.SeaGreen
        Me.bn50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn50.FlatAppearance.BorderSize = 0
        Me.bn50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn50.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn50.ForeColor = System.Drawing.Color.White
        Me.bn50.Margin = New System.Windows.Forms.Padding(1)
        Me.bn50.Name = "bn50"
        Me.bn50.TabStop = False
        Me.bn50.Text = "50"
        Me.bn50.UseVisualStyleBackColor = False
        '
        'bn100
        '
        Me.bn100.BackColor = System.Drawing.Color.SeaGreen
        Me.bn100.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn100.FlatAppearance.BorderSize = 0
        Me.bn100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn100.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn100.ForeColor = System.Drawing.Color.White
        Me.bn100.Margin = New System.Windows.Forms.Padding(1)
        Me.bn100.Name = "bn100"
        Me.bn100.TabStop = False
        Me.bn100.Text = "100"
        Me.bn100.UseVisualStyleBackColor = False
        '
        'bn200
        '
        Me.bn200.BackColor = System.Drawing.Color.SeaGreen
        Me.bn200.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn200.FlatAppearance.BorderSize = 0
        Me.bn200.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn200.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn200.ForeColor = System.Drawing.Color.White
        Me.bn200.Margin = New System.Windows.Forms.Padding(1)
        Me.bn200.Name = "bn200"
        Me.bn200.TabStop = False
        Me.bn200.Text = "200"
        Me.bn200.UseVisualStyleBackColor = False
        '
        'rakam_panel
        '
        Me.rakam_panel.ColumnCount = 4
        Me.rakam_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.rakam_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.rakam_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.rakam_panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.rakam_panel.Controls.Add(Me.b7, 0, 0)
        Me.rakam_panel.Controls.Add(Me.b8, 1, 0)
        Me.rakam_panel.Controls.Add(Me.b9, 2, 0)
        Me.rakam_panel.Controls.Add(Me.C, 3, 0)
        Me.rakam_panel.Controls.Add(Me.b4, 0, 1)
        Me.rakam_panel.Controls.Add(Me.b5, 1, 1)
        Me.rakam_panel.Controls.Add(Me.b6, 2, 1)
        Me.rakam_panel.Controls.Add(Me.S2, 3, 1)
        Me.rakam_panel.Controls.Add(Me.b1, 0, 2)
        Me.rakam_panel.Controls.Add(Me.b2, 1, 2)
        Me.rakam_panel.Controls.Add(Me.b3, 2, 2)
        Me.rakam_panel.Controls.Add(Me.CP, 3, 2)
        Me.rakam_panel.Controls.Add(Me.b0, 0, 3)
        Me.rakam_panel.Controls.Add(Me.bn, 1, 3)
        Me.rakam_panel.Controls.Add(Me.ODEME_IPTAL, 2, 3)
        Me.rakam_panel.Controls.Add(Me.S1, 3, 3)
        Me.rakam_panel.Controls.Add(Me.birBolu2, 0, 4)
        Me.rakam_panel.Controls.Add(Me.birBolu3, 1, 4)
        Me.rakam_panel.Controls.Add(Me.birBolu4, 2, 4)
        Me.rakam_panel.Controls.Add(Me.birBolun, 3, 4)
        Me.rakam_panel.Controls.Add(Me.TAHSILAT_INDIRIMI, 0, 5)
        Me.rakam_panel.Controls.Add(Me.KLAVYE_XX, 2, 5)
        Me.rakam_panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rakam_panel.Margin = New System.Windows.Forms.Padding(0)
        Me.rakam_panel.Name = "rakam_panel"
        Me.rakam_panel.RowCount = 6
        Me.rakam_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.rakam_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.rakam_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.rakam_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.rakam_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.rakam_panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.rakam_panel.SetColumnSpan(Me.TAHSILAT_INDIRIMI, 2)
        Me.rakam_panel.SetColumnSpan(Me.KLAVYE_XX, 2)
        '
        'b7
        '
        Me.b7.BackColor = System.Drawing.Color.DimGray
        Me.b7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b7.FlatAppearance.BorderSize = 0
        Me.b7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b7.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b7.ForeColor = System.Drawing.Color.White
        Me.b7.Margin = New System.Windows.Forms.Padding(1)
        Me.b7.Name = "b7"
        Me.b7.TabStop = False
        Me.b7.Text = "7"
        Me.b7.UseVisualStyleBackColor = False
        '
        'b8
        '
        Me.b8.BackColor = System.Drawing.Color.DimGray
        Me.b8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b8.FlatAppearance.BorderSize = 0
        Me.b8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b8.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b8.ForeColor = System.Drawing.Color.White
        Me.b8.Margin = New System.Windows.Forms.Padding(1)
        Me.b8.Name = "b8"
        Me.b8.TabStop = False
        Me.b8.Text = "8"
        Me.b8.UseVisualStyleBackColor = False
        '
        'b9
        '
        Me.b9.BackColor = System.Drawing.Color.DimGray
        Me.b9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b9.FlatAppearance.BorderSize = 0
        Me.b9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b9.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b9.ForeColor = System.Drawing.Color.White
        Me.b9.Margin = New System.Windows.Forms.Padding(1)
        Me.b9.Name = "b9"
        Me.b9.TabStop = False
        Me.b9.Text = "9"
        Me.b9.UseVisualStyleBackColor = False
        '
        'C
        '
        Me.C.BackColor = System.Drawing.Color.Crimson
        Me.C.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C.FlatAppearance.BorderSize = 0
        Me.C.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.C.ForeColor = System.Drawing.Color.White
        Me.C.Margin = New System.Windows.Forms.Padding(1)
        Me.C.Name = "C"
        Me.C.TabStop = False
        Me.C.Text = "C"
        Me.C.UseVisualStyleBackColor = False
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.Color.DimGray
        Me.b4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b4.FlatAppearance.BorderSize = 0
        Me.b4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b4.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b4.ForeColor = System.Drawing.Color.White
        Me.b4.Margin = New System.Windows.Forms.Padding(1)
        Me.b4.Name = "b4"
        Me.b4.TabStop = False
        Me.b4.Text = "4"
        Me.b4.UseVisualStyleBackColor = False
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.Color.DimGray
        Me.b5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b5.FlatAppearance.BorderSize = 0
        Me.b5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b5.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b5.ForeColor = System.Drawing.Color.White
        Me.b5.Margin = New System.Windows.Forms.Padding(1)
        Me.b5.Name = "b5"
        Me.b5.TabStop = False
        Me.b5.Text = "5"
        Me.b5.UseVisualStyleBackColor = False
        '
        'b6
        '
        Me.b6.BackColor = System.Drawing.Color.DimGray
        Me.b6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b6.FlatAppearance.BorderSize = 0
        Me.b6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b6.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b6.ForeColor = System.Drawing.Color.White
        Me.b6.Margin = New System.Windows.Forms.Padding(1)
        Me.b6.Name = "b6"
        Me.b6.TabStop = False
        Me.b6.Text = "6"
        Me.b6.UseVisualStyleBackColor = False
        '
        'S2
        '
        Me.S2.BackColor = System.Drawing.Color.SteelBlue
        Me.S2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S2.FlatAppearance.BorderSize = 0
        Me.S2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.S2.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.S2.ForeColor = System.Drawing.Color.White
        Me.S2.Margin = New System.Windows.Forms.Padding(1)
        Me.S2.Name = "S2"
        Me.S2.TabStop = False
        Me.S2.Text = ""
        Me.S2.UseVisualStyleBackColor = False
        '
        'b1
        '
        Me.b1.BackColor = System.Drawing.Color.DimGray
        Me.b1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b1.FlatAppearance.BorderSize = 0
        Me.b1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b1.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b1.ForeColor = System.Drawing.Color.White
        Me.b1.Margin = New System.Windows.Forms.Padding(1)
        Me.b1.Name = "b1"
        Me.b1.TabStop = False
        Me.b1.Text = "1"
        Me.b1.UseVisualStyleBackColor = False
        '
        'b2
        '
        Me.b2.BackColor = System.Drawing.Color.DimGray
        Me.b2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b2.FlatAppearance.BorderSize = 0
        Me.b2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b2.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b2.ForeColor = System.Drawing.Color.White
        Me.b2.Margin = New System.Windows.Forms.Padding(1)
        Me.b2.Name = "b2"
        Me.b2.TabStop = False
        Me.b2.Text = "2"
        Me.b2.UseVisualStyleBackColor = False
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.Color.DimGray
        Me.b3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b3.FlatAppearance.BorderSize = 0
        Me.b3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b3.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b3.ForeColor = System.Drawing.Color.White
        Me.b3.Margin = New System.Windows.Forms.Padding(1)
        Me.b3.Name = "b3"
        Me.b3.TabStop = False
        Me.b3.Text = "3"
        Me.b3.UseVisualStyleBackColor = False
        '
        'CP
        '
        Me.CP.BackColor = System.Drawing.Color.DarkOrange
        Me.CP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CP.FlatAppearance.BorderSize = 0
        Me.CP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CP.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CP.ForeColor = System.Drawing.Color.White
        Me.CP.Margin = New System.Windows.Forms.Padding(1)
        Me.CP.Name = "CP"
        Me.CP.TabStop = False
        Me.CP.Text = "C+"
        Me.CP.UseVisualStyleBackColor = False
        '
        'b0
        '
        Me.b0.BackColor = System.Drawing.Color.DimGray
        Me.b0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b0.FlatAppearance.BorderSize = 0
        Me.b0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b0.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b0.ForeColor = System.Drawing.Color.White
        Me.b0.Margin = New System.Windows.Forms.Padding(1)
        Me.b0.Name = "b0"
        Me.b0.TabStop = False
        Me.b0.Text = "0"
        Me.b0.UseVisualStyleBackColor = False
        '
        'bn
        '
        Me.bn.BackColor = System.Drawing.Color.DimGray
        Me.bn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn.FlatAppearance.BorderSize = 0
        Me.bn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn.ForeColor = System.Drawing.Color.White
        Me.bn.Margin = New System.Windows.Forms.Padding(1)
        Me.bn.Name = "bn"
        Me.bn.TabStop = False
        Me.bn.Text = "."
        Me.bn.UseVisualStyleBackColor = False
        '
        'ODEME_IPTAL
        '
        Me.ODEME_IPTAL.BackColor = System.Drawing.Color.Crimson
        Me.ODEME_IPTAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ODEME_IPTAL.FlatAppearance.BorderSize = 0
        Me.ODEME_IPTAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ODEME_IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ODEME_IPTAL.ForeColor = System.Drawing.Color.White
        Me.ODEME_IPTAL.Margin = New System.Windows.Forms.Padding(1)
        Me.ODEME_IPTAL.Name = "ODEME_IPTAL"
        Me.ODEME_IPTAL.TabStop = False
        Me.ODEME_IPTAL.Text = "Iptal"
        Me.ODEME_IPTAL.UseVisualStyleBackColor = False
        '
        'S1
        '
        Me.S1.BackColor = System.Drawing.Color.SteelBlue
        Me.S1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S1.FlatAppearance.BorderSize = 0
        Me.S1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.S1.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.S1.ForeColor = System.Drawing.Color.White
        Me.S1.Margin = New System.Windows.Forms.Padding(1)
        Me.S1.Name = "S1"
        Me.S1.TabStop = False
        Me.S1.Text = ""
        Me.S1.UseVisualStyleBackColor = False
        '
        'birBolu2
        '
        Me.birBolu2.BackColor = System.Drawing.Color.SteelBlue
        Me.birBolu2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu2.FlatAppearance.BorderSize = 0
        Me.birBolu2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu2.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.birBolu2.ForeColor = System.Drawing.Color.White
        Me.birBolu2.Margin = New System.Windows.Forms.Padding(1)
        Me.birBolu2.Name = "birBolu2"
        Me.birBolu2.TabStop = False
        Me.birBolu2.Text = "1/2"
        Me.birBolu2.UseVisualStyleBackColor = False
        '
        'birBolu3
        '
        Me.birBolu3.BackColor = System.Drawing.Color.SteelBlue
        Me.birBolu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu3.FlatAppearance.BorderSize = 0
        Me.birBolu3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu3.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.birBolu3.ForeColor = System.Drawing.Color.White
        Me.birBolu3.Margin = New System.Windows.Forms.Padding(1)
        Me.birBolu3.Name = "birBolu3"
        Me.birBolu3.TabStop = False
        Me.birBolu3.Text = "1/3"
        Me.birBolu3.UseVisualStyleBackColor = False
        '
        'birBolu4
        '
        Me.birBolu4.BackColor = System.Drawing.Color.SteelBlue
        Me.birBolu4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolu4.FlatAppearance.BorderSize = 0
        Me.birBolu4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolu4.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.birBolu4.ForeColor = System.Drawing.Color.White
        Me.birBolu4.Margin = New System.Windows.Forms.Padding(1)
        Me.birBolu4.Name = "birBolu4"
        Me.birBolu4.TabStop = False
        Me.birBolu4.Text = "1/4"
        Me.birBolu4.UseVisualStyleBackColor = False
        '
        'birBolun
        '
        Me.birBolun.BackColor = System.Drawing.Color.SteelBlue
        Me.birBolun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.birBolun.FlatAppearance.BorderSize = 0
        Me.birBolun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.birBolun.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.birBolun.ForeColor = System.Drawing.Color.White
        Me.birBolun.Margin = New System.Windows.Forms.Padding(1)
        Me.birBolun.Name = "birBolun"
        Me.birBolun.TabStop = False
        Me.birBolun.Text = "1/n"
        Me.birBolun.UseVisualStyleBackColor = False
        '
        'TAHSILAT_INDIRIMI
        '
        Me.TAHSILAT_INDIRIMI.BackColor = System.Drawing.Color.MediumPurple
        Me.TAHSILAT_INDIRIMI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAHSILAT_INDIRIMI.FlatAppearance.BorderSize = 0
        Me.TAHSILAT_INDIRIMI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TAHSILAT_INDIRIMI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TAHSILAT_INDIRIMI.ForeColor = System.Drawing.Color.White
        Me.TAHSILAT_INDIRIMI.Margin = New System.Windows.Forms.Padding(1)
        Me.TAHSILAT_INDIRIMI.Name = "TAHSILAT_INDIRIMI"
        Me.TAHSILAT_INDIRIMI.TabStop = False
        Me.TAHSILAT_INDIRIMI.Text = "Indirim"
        Me.TAHSILAT_INDIRIMI.UseVisualStyleBackColor = False
        '
        'KLAVYE_XX
        '
        Me.KLAVYE_XX.BackColor = System.Drawing.Color.SlateGray
        Me.KLAVYE_XX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KLAVYE_XX.FlatAppearance.BorderSize = 0
        Me.KLAVYE_XX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KLAVYE_XX.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KLAVYE_XX.ForeColor = System.Drawing.Color.White
        Me.KLAVYE_XX.Margin = New System.Windows.Forms.Padding(1)
        Me.KLAVYE_XX.Name = "KLAVYE_XX"
        Me.KLAVYE_XX.TabStop = False
        Me.KLAVYE_XX.Text = "Klavye"
        Me.KLAVYE_XX.UseVisualStyleBackColor = False
        '
        'panelKartlar
        '
        Me.panelKartlar.ColumnCount = 1
        Me.panelKartlar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelKartlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelKartlar.Margin = New System.Windows.Forms.Padding(0)
        Me.panelKartlar.Name = "panelKartlar"
        Me.panelKartlar.RowCount = 1
        Me.panelKartlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'DIGER_PANEL
        '
        Me.DIGER_PANEL.ColumnCount = 2
        Me.DIGER_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.DIGER_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DIGER_PANEL.Controls.Add(Me.BELGE_TIPI, 0, 0)
        Me.DIGER_PANEL.Controls.Add(Me.fistipiPanel, 1, 0)
        Me.DIGER_PANEL.Controls.Add(Me.SERI_NO, 0, 1)
        Me.DIGER_PANEL.Controls.Add(Me.serinoPanel, 1, 1)
        Me.DIGER_PANEL.Controls.Add(Me.BELGE_NUMARASI, 0, 2)
        Me.DIGER_PANEL.Controls.Add(Me.txtFisNumarasiTxt, 1, 2)
        Me.DIGER_PANEL.Controls.Add(Me.VERGI_NUMARASI, 0, 3)
        Me.DIGER_PANEL.Controls.Add(Me.VERGI_PANEL, 1, 3)
        Me.DIGER_PANEL.Controls.Add(Me.txtENAZ_7_KAREKTER, 0, 4)
        Me.DIGER_PANEL.Controls.Add(Me.txtONVEYA_11_KAREKTER, 1, 4)
        Me.DIGER_PANEL.Controls.Add(Me.txtMusteriTipiLbl, 0, 5)
        Me.DIGER_PANEL.Controls.Add(Me.txtMusteriAdiTxt, 1, 5)
        Me.DIGER_PANEL.Controls.Add(Me.VERGI_DAIRESI_A, 0, 6)
        Me.DIGER_PANEL.Controls.Add(Me.txtVergiDairesiTxt, 1, 6)
        Me.DIGER_PANEL.Controls.Add(Me.ADRES, 0, 7)
        Me.DIGER_PANEL.Controls.Add(Me.txtAdresTxt, 1, 7)
        Me.DIGER_PANEL.Controls.Add(Me.ULKE, 0, 8)
        Me.DIGER_PANEL.Controls.Add(Me.UlkeTxt, 1, 8)
        Me.DIGER_PANEL.Controls.Add(Me.PASAPORT_NO, 0, 9)
        Me.DIGER_PANEL.Controls.Add(Me.txtPASAPORT_NO_TXT, 1, 9)
        Me.DIGER_PANEL.Controls.Add(Me.PASAPORT_TARIH, 0, 10)
        Me.DIGER_PANEL.Controls.Add(Me.PASAPORT_TARIH_TXT, 1, 10)
        Me.DIGER_PANEL.Controls.Add(Me.TELEFON, 0, 11)
        Me.DIGER_PANEL.Controls.Add(Me.txtTELEFON, 1, 11)
        Me.DIGER_PANEL.Controls.Add(Me.EMAIL, 0, 12)
        Me.DIGER_PANEL.Controls.Add(Me.txtEmailTxt, 1, 12)
        Me.DIGER_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DIGER_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.DIGER_PANEL.Name = "DIGER_PANEL"
        Me.DIGER_PANEL.RowCount = 14
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DIGER_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DIGER_PANEL.BackColor = System.Drawing.Color.White
        '
        'BELGE_TIPI
        '
        Me.BELGE_TIPI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BELGE_TIPI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BELGE_TIPI.ForeColor = System.Drawing.Color.DimGray
        Me.BELGE_TIPI.Name = "BELGE_TIPI"
        Me.BELGE_TIPI.Text = "BELGE TIPI"
        Me.BELGE_TIPI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fistipiPanel
        '
        Me.fistipiPanel.ColumnCount = 2
        Me.fistipiPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.fistipiPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.fistipiPanel.Controls.Add(Me.FisTipiTxt, 0, 0)
        Me.fistipiPanel.Controls.Add(Me.E_FATURA_MEKELLEFIDIR, 1, 0)
        Me.fistipiPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fistipiPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.fistipiPanel.Name = "fistipiPanel"
        Me.fistipiPanel.RowCount = 1
        Me.fistipiPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'FisTipiTxt
        '
        Me.FisTipiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FisTipiTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FisTipiTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.FisTipiTxt.Name = "FisTipiTxt"
        '
        'E_FATURA_MEKELLEFIDIR
        '
        Me.E_FATURA_MEKELLEFIDIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E_FATURA_MEKELLEFIDIR.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.E_FATURA_MEKELLEFIDIR.ForeColor = System.Drawing.Color.Crimson
        Me.E_FATURA_MEKELLEFIDIR.Name = "E_FATURA_MEKELLEFIDIR"
        Me.E_FATURA_MEKELLEFIDIR.Text = ""
        Me.E_FATURA_MEKELLEFIDIR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SERI_NO
        '
        Me.SERI_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SERI_NO.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SERI_NO.ForeColor = System.Drawing.Color.DimGray
        Me.SERI_NO.Name = "SERI_NO"
        Me.SERI_NO.Text = "SERI NO"
        Me.SERI_NO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'serinoPanel
        '
        Me.serinoPanel.ColumnCount = 1
        Me.serinoPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.serinoPanel.Controls.Add(Me.txtSeriNoTxt, 0, 0)
        Me.serinoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.serinoPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.serinoPanel.Name = "serinoPanel"
        Me.serinoPanel.RowCount = 1
        Me.serinoPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'txtSeriNoTxt
        '
        Me.txtSeriNoTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSeriNoTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtSeriNoTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtSeriNoTxt.Name = "txtSeriNoTxt"
        '
        'BELGE_NUMARASI
        '
        Me.BELGE_NUMARASI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BELGE_NUMARASI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BELGE_NUMARASI.ForeColor = System.Drawing.Color.DimGray
        Me.BELGE_NUMARASI.Name = "BELGE_NUMARASI"
        Me.BELGE_NUMARASI.Text = "BELGE NUMARASI"
        Me.BELGE_NUMARASI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFisNumarasiTxt
        '
        Me.txtFisNumarasiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFisNumarasiTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtFisNumarasiTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtFisNumarasiTxt.Name = "txtFisNumarasiTxt"
        '
        'VERGI_NUMARASI
        '
        Me.VERGI_NUMARASI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VERGI_NUMARASI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VERGI_NUMARASI.ForeColor = System.Drawing.Color.DimGray
        Me.VERGI_NUMARASI.Name = "VERGI_NUMARASI"
        Me.VERGI_NUMARASI.Text = "VERGI NUMARASI"
        Me.VERGI_NUMARASI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VERGI_PANEL
        '
        Me.VERGI_PANEL.ColumnCount = 1
        Me.VERGI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.VERGI_PANEL.Controls.Add(Me.txtVergiNumarasiTxt, 0, 0)
        Me.VERGI_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VERGI_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.VERGI_PANEL.Name = "VERGI_PANEL"
        Me.VERGI_PANEL.RowCount = 1
        Me.VERGI_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'txtVergiNumarasiTxt
        '
        Me.txtVergiNumarasiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVergiNumarasiTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtVergiNumarasiTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtVergiNumarasiTxt.Name = "txtVergiNumarasiTxt"
        Me.txtVergiNumarasiTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'txtENAZ_7_KAREKTER
        '
        Me.txtENAZ_7_KAREKTER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtENAZ_7_KAREKTER.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtENAZ_7_KAREKTER.ForeColor = System.Drawing.Color.Gray
        Me.txtENAZ_7_KAREKTER.Name = "txtENAZ_7_KAREKTER"
        Me.txtENAZ_7_KAREKTER.Text = ""
        Me.txtENAZ_7_KAREKTER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtONVEYA_11_KAREKTER
        '
        Me.txtONVEYA_11_KAREKTER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtONVEYA_11_KAREKTER.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtONVEYA_11_KAREKTER.ForeColor = System.Drawing.Color.Gray
        Me.txtONVEYA_11_KAREKTER.Name = "txtONVEYA_11_KAREKTER"
        Me.txtONVEYA_11_KAREKTER.Text = ""
        Me.txtONVEYA_11_KAREKTER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMusteriTipiLbl
        '
        Me.txtMusteriTipiLbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMusteriTipiLbl.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtMusteriTipiLbl.ForeColor = System.Drawing.Color.DimGray
        Me.txtMusteriTipiLbl.Name = "txtMusteriTipiLbl"
        Me.txtMusteriTipiLbl.Text = "MUSTERI"
        Me.txtMusteriTipiLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMusteriAdiTxt
        '
        Me.txtMusteriAdiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMusteriAdiTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtMusteriAdiTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtMusteriAdiTxt.Name = "txtMusteriAdiTxt"
        '
        'VERGI_DAIRESI_A
        '
        Me.VERGI_DAIRESI_A.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VERGI_DAIRESI_A.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VERGI_DAIRESI_A.ForeColor = System.Drawing.Color.DimGray
        Me.VERGI_DAIRESI_A.Name = "VERGI_DAIRESI_A"
        Me.VERGI_DAIRESI_A.Text = "VERGI DAIRESI"
        Me.VERGI_DAIRESI_A.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVergiDairesiTxt
        '
        Me.txtVergiDairesiTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVergiDairesiTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtVergiDairesiTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtVergiDairesiTxt.Name = "txtVergiDairesiTxt"
        '
        'ADRES
        '
        Me.ADRES.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADRES.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADRES.ForeColor = System.Drawing.Color.DimGray
        Me.ADRES.Name = "ADRES"
        Me.ADRES.Text = "ADRES"
        Me.ADRES.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAdresTxt
        '
        Me.txtAdresTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAdresTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtAdresTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtAdresTxt.Name = "txtAdresTxt"
        '
        'ULKE
        '
        Me.ULKE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ULKE.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ULKE.ForeColor = System.Drawing.Color.DimGray
        Me.ULKE.Name = "ULKE"
        Me.ULKE.Text = "ULKE"
        Me.ULKE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ULKE.Visible = False
        '
        'UlkeTxt
        '
        Me.UlkeTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UlkeTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.UlkeTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.UlkeTxt.Name = "UlkeTxt"
        Me.UlkeTxt.Properties.View = Me.SearchLookUpEdit1View
        Me.UlkeTxt.Visible = False
        '
        'SearchLookUpEdit1View
        '
        Me.SearchLookUpEdit1View.Name = "SearchLookUpEdit1View"
        Me.SearchLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'PASAPORT_NO
        '
        Me.PASAPORT_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PASAPORT_NO.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PASAPORT_NO.ForeColor = System.Drawing.Color.DimGray
        Me.PASAPORT_NO.Name = "PASAPORT_NO"
        Me.PASAPORT_NO.Text = "PASAPORT NO"
        Me.PASAPORT_NO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PASAPORT_NO.Visible = False
        '
        'txtPASAPORT_NO_TXT
        '
        Me.txtPASAPORT_NO_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPASAPORT_NO_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtPASAPORT_NO_TXT.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtPASAPORT_NO_TXT.Name = "txtPASAPORT_NO_TXT"
        Me.txtPASAPORT_NO_TXT.Visible = False
        '
        'PASAPORT_TARIH
        '
        Me.PASAPORT_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PASAPORT_TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PASAPORT_TARIH.ForeColor = System.Drawing.Color.DimGray
        Me.PASAPORT_TARIH.Name = "PASAPORT_TARIH"
        Me.PASAPORT_TARIH.Text = "PASAPORT TARIHI"
        Me.PASAPORT_TARIH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PASAPORT_TARIH.Visible = False
        '
        'PASAPORT_TARIH_TXT
        '
        Me.PASAPORT_TARIH_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PASAPORT_TARIH_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PASAPORT_TARIH_TXT.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.PASAPORT_TARIH_TXT.Name = "PASAPORT_TARIH_TXT"
        Me.PASAPORT_TARIH_TXT.Tag = "PASAPORT_TARIHI"
        Me.PASAPORT_TARIH_TXT.Visible = False
        '
        'TELEFON
        '
        Me.TELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON.ForeColor = System.Drawing.Color.DimGray
        Me.TELEFON.Name = "TELEFON"
        Me.TELEFON.Text = "TELEFON"
        Me.TELEFON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTELEFON
        '
        Me.txtTELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtTELEFON.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtTELEFON.Name = "txtTELEFON"
        '
        'EMAIL
        '
        Me.EMAIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EMAIL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EMAIL.ForeColor = System.Drawing.Color.DimGray
        Me.EMAIL.Name = "EMAIL"
        Me.EMAIL.Text = "E-POSTA"
        Me.EMAIL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEmailTxt
        '
        Me.txtEmailTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmailTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtEmailTxt.Margin = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.txtEmailTxt.Name = "txtEmailTxt"
        '
        'VERGI_NUMARASI_TEXT
        '
        Me.VERGI_NUMARASI_TEXT.Name = "VERGI_NUMARASI_TEXT"
        Me.VERGI_NUMARASI_TEXT.Visible = False
        '
        'MUSTERI_AD_TXT
        '
        Me.MUSTERI_AD_TXT.Name = "MUSTERI_AD_TXT"
        Me.MUSTERI_AD_TXT.Visible = False
        '
        'EMAIL_TXT
        '
        Me.EMAIL_TXT.Name = "EMAIL_TXT"
        Me.EMAIL_TXT.Visible = False
        '
        'FIS_TIPI_TXT
        '
        Me.FIS_TIPI_TXT.Name = "FIS_TIPI_TXT"
        Me.FIS_TIPI_TXT.Visible = False
        '
        'VERGI_DAIRESI_TXT
        '
        Me.VERGI_DAIRESI_TXT.Name = "VERGI_DAIRESI_TXT"
        Me.VERGI_DAIRESI_TXT.Visible = False
        '
        'ADRES_TXT
        '
        Me.ADRES_TXT.Name = "ADRES_TXT"
        Me.ADRES_TXT.Visible = False
        '
        'MUSTERI_TIPI_XX
        '
        Me.MUSTERI_TIPI_XX.Name = "MUSTERI_TIPI_XX"
        Me.MUSTERI_TIPI_XX.Visible = False
        '
        'OZEL_KOD_1
        '
        Me.OZEL_KOD_1.Name = "OZEL_KOD_1"
        Me.OZEL_KOD_1.Visible = False
        '
        'FIS_OZEL_KOD
        '
        Me.FIS_OZEL_KOD.Name = "FIS_OZEL_KOD"
        Me.FIS_OZEL_KOD.Visible = False
        '
        'KARTLAR
        '
        Me.KARTLAR.Name = "KARTLAR"
        Me.KARTLAR.Visible = False
        '
        'DOVIZLER
        '
        Me.DOVIZLER.Name = "DOVIZLER"
        Me.DOVIZLER.Visible = False
        '
        'P_KUR
        '
        Me.P_KUR.Name = "P_KUR"
        Me.P_KUR.Visible = False
        '
        'P_DOVIZ_AD
        '
        Me.P_DOVIZ_AD.Name = "P_DOVIZ_AD"
        Me.P_DOVIZ_AD.Visible = False
        '
        'PARA_TXT
        '
        Me.PARA_TXT.Name = "PARA_TXT"
        Me.PARA_TXT.Visible = False
        '
        'TUTAR_TXT
        '
        Me.TUTAR_TXT.Name = "TUTAR_TXT"
        Me.TUTAR_TXT.Visible = False
        '
        'DOVIZ_AD
        '
        Me.DOVIZ_AD.Name = "DOVIZ_AD"
        Me.DOVIZ_AD.Visible = False
        '
        'KUR
        '
        Me.KUR.Name = "KUR"
        Me.KUR.Visible = False
        '
        'GELEN_TUTAR
        '
        Me.GELEN_TUTAR.Name = "GELEN_TUTAR"
        Me.GELEN_TUTAR.Visible = False
        '
        'TL_TXT
        '
        Me.TL_TXT.Name = "TL_TXT"
        Me.TL_TXT.Visible = False
        '
        'PARAUSTU_TXT
        '
        Me.PARAUSTU_TXT.Name = "PARAUSTU_TXT"
        Me.PARAUSTU_TXT.Visible = False
        '
        'FIS_NUMARASI_TEXT
        '
        Me.FIS_NUMARASI_TEXT.Name = "FIS_NUMARASI_TEXT"
        Me.FIS_NUMARASI_TEXT.Visible = False
        '
        'SERI_NO_TEXT
        '
        Me.SERI_NO_TEXT.Name = "SERI_NO_TEXT"
        Me.SERI_NO_TEXT.Visible = False
        '
        'ENAZ_7_KAREKTER
        '
        Me.ENAZ_7_KAREKTER.Name = "ENAZ_7_KAREKTER"
        Me.ENAZ_7_KAREKTER.Visible = False
        '
        'ONVEYA_11_KAREKTER
        '
        Me.ONVEYA_11_KAREKTER.Name = "ONVEYA_11_KAREKTER"
        Me.ONVEYA_11_KAREKTER.Visible = False
        '
        'TahsilatFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 515)
        Me.Controls.Add(Me.ana_panel)
        Me.Controls.Add(Me.VERGI_NUMARASI_TEXT)
        Me.Controls.Add(Me.MUSTERI_AD_TXT)
        Me.Controls.Add(Me.EMAIL_TXT)
        Me.Controls.Add(Me.FIS_TIPI_TXT)
        Me.Controls.Add(Me.VERGI_DAIRESI_TXT)
        Me.Controls.Add(Me.ADRES_TXT)
        Me.Controls.Add(Me.MUSTERI_TIPI_XX)
        Me.Controls.Add(Me.OZEL_KOD_1)
        Me.Controls.Add(Me.FIS_OZEL_KOD)
        Me.Controls.Add(Me.KARTLAR)
        Me.Controls.Add(Me.DOVIZLER)
        Me.Controls.Add(Me.P_KUR)
        Me.Controls.Add(Me.P_DOVIZ_AD)
        Me.Controls.Add(Me.PARA_TXT)
        Me.Controls.Add(Me.TUTAR_TXT)
        Me.Controls.Add(Me.DOVIZ_AD)
        Me.Controls.Add(Me.KUR)
        Me.Controls.Add(Me.GELEN_TUTAR)
        Me.Controls.Add(Me.TL_TXT)
        Me.Controls.Add(Me.PARAUSTU_TXT)
        Me.Controls.Add(Me.FIS_NUMARASI_TEXT)
        Me.Controls.Add(Me.SERI_NO_TEXT)
        Me.Controls.Add(Me.ENAZ_7_KAREKTER)
        Me.Controls.Add(Me.ONVEYA_11_KAREKTER)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "TahsilatFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TahsilatFrm"
        CType(Me.TABKONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VERGI_PANEL.ResumeLayout(False)
        Me.serinoPanel.ResumeLayout(False)
        Me.fistipiPanel.ResumeLayout(False)
        Me.DIGER_PANEL.ResumeLayout(False)
        Me.panelKartlar.ResumeLayout(False)
        Me.rakam_panel.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.tutarDovizPanel.ResumeLayout(False)
        Me.tutar_panel.ResumeLayout(False)
        Me.ILKPANEL.ResumeLayout(False)
        Me.DIGER.ResumeLayout(False)
        Me.FIS.ResumeLayout(False)
        Me.ana_panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
