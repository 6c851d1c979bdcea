<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AyarlarFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AyarlarFrm))
        Me.PANEL = New P_POS.MyTableLayoutPanel()
        Me.FK_RAPOR_KOPYA_SAYISI = New System.Windows.Forms.Label()
        Me.FK_ADISYON_KOPYA_SAYISI = New System.Windows.Forms.Label()
        Me.FK_EPSON = New System.Windows.Forms.Label()
        Me.FK_POS_GOSTERGE_KAC_KAREKTER = New System.Windows.Forms.Label()
        Me.FK_COM_TERAZI = New System.Windows.Forms.Label()
        Me.RM60_KOD = New System.Windows.Forms.Label()
        Me.RAPOR_KOPYA_SAYISI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ADISYON_KOPYA_SAYISI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.EPSON_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.kapttttt = New System.Windows.Forms.Button()
        Me.VARSAYILAN_LOKASYON = New System.Windows.Forms.Label()
        Me.LOKASYON_TLUE = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeListLookUpEdit1TreeList = New DevExpress.XtraTreeList.TreeList()
        Me.YEREL_AYARLAR = New System.Windows.Forms.Label()
        Me.KASA_AD_TXT = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SearchLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.VARSAYILAN_KASA = New System.Windows.Forms.Label()
        Me.KATDET_CIK = New System.Windows.Forms.Button()
        Me.PORT_IP = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FK_RESTORANT = New DevExpress.XtraEditors.CheckEdit()
        Me.YEMEK_SEPETI_SIPARISI_ALIR = New DevExpress.XtraEditors.CheckEdit()
        Me.LOGALMA = New DevExpress.XtraEditors.CheckEdit()
        Me.NORSATIA_PAKET_ENT = New DevExpress.XtraEditors.CheckEdit()
        Me.TELEFON_SIPARISI_ALIR = New DevExpress.XtraEditors.CheckEdit()
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA = New DevExpress.XtraEditors.CheckEdit()
        Me.IKINCI_EKRAN_NO = New System.Windows.Forms.Label()
        Me.IKINCI_EKRAN_NUMARSI = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ESZAMANLAMA_ETIKET_TXT = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ESZAMANLAMA_ETIKET = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TERAZI_MARKASI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TERAZI_MAX_AGIRLIK = New DevExpress.XtraEditors.TextEdit()
        Me.TERAZI_COM_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.RM_KOD_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.RM_DOSYA_YOLU = New DevExpress.XtraEditors.ButtonEdit()
        Me.BIZERBA_YOL = New DevExpress.XtraEditors.ButtonEdit()
        Me.BIZERBA_DOSYA_YOLU = New System.Windows.Forms.Label()
        Me.CEKMECE_COM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PARA_CEKMECE_USB_COM = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GOSTERGE_PORTU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.kullanilacalGruplar = New System.Windows.Forms.Label()
        Me.grupPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.PANEL.SuspendLayout()
        CType(Me.RAPOR_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADISYON_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPSON_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOKASYON_TLUE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeListLookUpEdit1TreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KASA_AD_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PORT_IP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.FK_RESTORANT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YEMEK_SEPETI_SIPARISI_ALIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOGALMA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NORSATIA_PAKET_ENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TELEFON_SIPARISI_ALIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IKINCI_EKRAN_NUMARSI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ESZAMANLAMA_ETIKET_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.TERAZI_MARKASI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_MAX_AGIRLIK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_COM_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.RM_KOD_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RM_DOSYA_YOLU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BIZERBA_YOL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CEKMECE_COM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GOSTERGE_PORTU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PANEL
        '
        Me.PANEL.ColumnCount = 2
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL.Controls.Add(Me.FK_RAPOR_KOPYA_SAYISI, 0, 1)
        Me.PANEL.Controls.Add(Me.FK_ADISYON_KOPYA_SAYISI, 0, 2)
        Me.PANEL.Controls.Add(Me.FK_EPSON, 0, 3)
        Me.PANEL.Controls.Add(Me.FK_POS_GOSTERGE_KAC_KAREKTER, 0, 4)
        Me.PANEL.Controls.Add(Me.FK_COM_TERAZI, 0, 5)
        Me.PANEL.Controls.Add(Me.RM60_KOD, 0, 6)
        Me.PANEL.Controls.Add(Me.RAPOR_KOPYA_SAYISI_TXT, 1, 1)
        Me.PANEL.Controls.Add(Me.ADISYON_KOPYA_SAYISI_TXT, 1, 2)
        Me.PANEL.Controls.Add(Me.EPSON_TXT, 1, 3)
        Me.PANEL.Controls.Add(Me.kapttttt, 0, 0)
        Me.PANEL.Controls.Add(Me.VARSAYILAN_LOKASYON, 0, 8)
        Me.PANEL.Controls.Add(Me.LOKASYON_TLUE, 1, 8)
        Me.PANEL.Controls.Add(Me.YEREL_AYARLAR, 1, 0)
        Me.PANEL.Controls.Add(Me.KASA_AD_TXT, 1, 9)
        Me.PANEL.Controls.Add(Me.VARSAYILAN_KASA, 0, 9)
        Me.PANEL.Controls.Add(Me.KATDET_CIK, 1, 16)
        Me.PANEL.Controls.Add(Me.PORT_IP, 0, 11)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel1, 1, 11)
        Me.PANEL.Controls.Add(Me.IKINCI_EKRAN_NO, 0, 10)
        Me.PANEL.Controls.Add(Me.IKINCI_EKRAN_NUMARSI, 1, 10)
        Me.PANEL.Controls.Add(Me.ESZAMANLAMA_ETIKET_TXT, 1, 14)
        Me.PANEL.Controls.Add(Me.ESZAMANLAMA_ETIKET, 0, 14)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel2, 1, 5)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel3, 1, 6)
        Me.PANEL.Controls.Add(Me.BIZERBA_YOL, 1, 7)
        Me.PANEL.Controls.Add(Me.BIZERBA_DOSYA_YOLU, 0, 7)
        Me.PANEL.Controls.Add(Me.CEKMECE_COM, 1, 13)
        Me.PANEL.Controls.Add(Me.PARA_CEKMECE_USB_COM, 0, 13)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel4, 1, 4)
        Me.PANEL.Controls.Add(Me.kullanilacalGruplar, 0, 15)
        Me.PANEL.Controls.Add(Me.grupPanel, 1, 15)
        Me.PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL.Location = New System.Drawing.Point(0, 0)
        Me.PANEL.Name = "PANEL"
        Me.PANEL.RowCount = 17
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL.Size = New System.Drawing.Size(984, 600)
        Me.PANEL.TabIndex = 0
        '
        'FK_RAPOR_KOPYA_SAYISI
        '
        Me.FK_RAPOR_KOPYA_SAYISI.AutoSize = True
        Me.FK_RAPOR_KOPYA_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_RAPOR_KOPYA_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FK_RAPOR_KOPYA_SAYISI.Location = New System.Drawing.Point(3, 45)
        Me.FK_RAPOR_KOPYA_SAYISI.Name = "FK_RAPOR_KOPYA_SAYISI"
        Me.FK_RAPOR_KOPYA_SAYISI.Size = New System.Drawing.Size(244, 27)
        Me.FK_RAPOR_KOPYA_SAYISI.TabIndex = 0
        Me.FK_RAPOR_KOPYA_SAYISI.Text = "RAPOR_KOPYA_SAYISI"
        Me.FK_RAPOR_KOPYA_SAYISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_ADISYON_KOPYA_SAYISI
        '
        Me.FK_ADISYON_KOPYA_SAYISI.AutoSize = True
        Me.FK_ADISYON_KOPYA_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_ADISYON_KOPYA_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_ADISYON_KOPYA_SAYISI.Location = New System.Drawing.Point(3, 72)
        Me.FK_ADISYON_KOPYA_SAYISI.Name = "FK_ADISYON_KOPYA_SAYISI"
        Me.FK_ADISYON_KOPYA_SAYISI.Size = New System.Drawing.Size(244, 27)
        Me.FK_ADISYON_KOPYA_SAYISI.TabIndex = 1
        Me.FK_ADISYON_KOPYA_SAYISI.Text = "ADISYON_KOPYA_SAYISI"
        Me.FK_ADISYON_KOPYA_SAYISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_EPSON
        '
        Me.FK_EPSON.AutoSize = True
        Me.FK_EPSON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_EPSON.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_EPSON.Location = New System.Drawing.Point(3, 99)
        Me.FK_EPSON.Name = "FK_EPSON"
        Me.FK_EPSON.Size = New System.Drawing.Size(244, 27)
        Me.FK_EPSON.TabIndex = 2
        Me.FK_EPSON.Text = "EPSON"
        Me.FK_EPSON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_POS_GOSTERGE_KAC_KAREKTER
        '
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.AutoSize = True
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Location = New System.Drawing.Point(3, 126)
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Name = "FK_POS_GOSTERGE_KAC_KAREKTER"
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Size = New System.Drawing.Size(244, 27)
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.TabIndex = 3
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Text = "POS_GOSTERGE_KAC_KAREKTER"
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_COM_TERAZI
        '
        Me.FK_COM_TERAZI.AutoSize = True
        Me.FK_COM_TERAZI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_COM_TERAZI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_COM_TERAZI.Location = New System.Drawing.Point(3, 153)
        Me.FK_COM_TERAZI.Name = "FK_COM_TERAZI"
        Me.FK_COM_TERAZI.Size = New System.Drawing.Size(244, 27)
        Me.FK_COM_TERAZI.TabIndex = 5
        Me.FK_COM_TERAZI.Text = "COM_TERAZI"
        Me.FK_COM_TERAZI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RM60_KOD
        '
        Me.RM60_KOD.AutoSize = True
        Me.RM60_KOD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RM60_KOD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RM60_KOD.ForeColor = System.Drawing.Color.Maroon
        Me.RM60_KOD.Location = New System.Drawing.Point(3, 180)
        Me.RM60_KOD.Name = "RM60_KOD"
        Me.RM60_KOD.Size = New System.Drawing.Size(244, 27)
        Me.RM60_KOD.TabIndex = 7
        Me.RM60_KOD.Text = "RM60_KOD"
        Me.RM60_KOD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RAPOR_KOPYA_SAYISI_TXT
        '
        Me.RAPOR_KOPYA_SAYISI_TXT.Location = New System.Drawing.Point(253, 48)
        Me.RAPOR_KOPYA_SAYISI_TXT.Name = "RAPOR_KOPYA_SAYISI_TXT"
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.RAPOR_KOPYA_SAYISI_TXT.Size = New System.Drawing.Size(100, 22)
        Me.RAPOR_KOPYA_SAYISI_TXT.TabIndex = 9
        '
        'ADISYON_KOPYA_SAYISI_TXT
        '
        Me.ADISYON_KOPYA_SAYISI_TXT.Location = New System.Drawing.Point(253, 75)
        Me.ADISYON_KOPYA_SAYISI_TXT.Name = "ADISYON_KOPYA_SAYISI_TXT"
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ADISYON_KOPYA_SAYISI_TXT.Size = New System.Drawing.Size(100, 22)
        Me.ADISYON_KOPYA_SAYISI_TXT.TabIndex = 10
        '
        'EPSON_TXT
        '
        Me.EPSON_TXT.Location = New System.Drawing.Point(253, 102)
        Me.EPSON_TXT.Name = "EPSON_TXT"
        Me.EPSON_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EPSON_TXT.Properties.Appearance.Options.UseFont = True
        Me.EPSON_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EPSON_TXT.Properties.Items.AddRange(New Object() {"EVET", "HAYIR"})
        Me.EPSON_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.EPSON_TXT.Size = New System.Drawing.Size(100, 22)
        Me.EPSON_TXT.TabIndex = 11
        '
        'kapttttt
        '
        Me.kapttttt.Dock = System.Windows.Forms.DockStyle.Left
        Me.kapttttt.FlatAppearance.BorderSize = 0
        Me.kapttttt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.kapttttt.Font = New System.Drawing.Font("Segoe UI Semibold", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kapttttt.Location = New System.Drawing.Point(1, 0)
        Me.kapttttt.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.kapttttt.Name = "kapttttt"
        Me.kapttttt.Size = New System.Drawing.Size(75, 45)
        Me.kapttttt.TabIndex = 20
        Me.kapttttt.Text = "  X"
        Me.kapttttt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.kapttttt.UseVisualStyleBackColor = True
        '
        'VARSAYILAN_LOKASYON
        '
        Me.VARSAYILAN_LOKASYON.AutoSize = True
        Me.VARSAYILAN_LOKASYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VARSAYILAN_LOKASYON.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VARSAYILAN_LOKASYON.Location = New System.Drawing.Point(3, 234)
        Me.VARSAYILAN_LOKASYON.Name = "VARSAYILAN_LOKASYON"
        Me.VARSAYILAN_LOKASYON.Size = New System.Drawing.Size(244, 27)
        Me.VARSAYILAN_LOKASYON.TabIndex = 21
        Me.VARSAYILAN_LOKASYON.Text = "LOKASYON"
        Me.VARSAYILAN_LOKASYON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LOKASYON_TLUE
        '
        Me.LOKASYON_TLUE.Location = New System.Drawing.Point(253, 237)
        Me.LOKASYON_TLUE.Name = "LOKASYON_TLUE"
        Me.LOKASYON_TLUE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LOKASYON_TLUE.Properties.Appearance.Options.UseFont = True
        Me.LOKASYON_TLUE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LOKASYON_TLUE.Properties.TreeList = Me.TreeListLookUpEdit1TreeList
        Me.LOKASYON_TLUE.Size = New System.Drawing.Size(485, 22)
        Me.LOKASYON_TLUE.TabIndex = 22
        '
        'TreeListLookUpEdit1TreeList
        '
        Me.TreeListLookUpEdit1TreeList.Location = New System.Drawing.Point(0, 0)
        Me.TreeListLookUpEdit1TreeList.Name = "TreeListLookUpEdit1TreeList"
        Me.TreeListLookUpEdit1TreeList.OptionsBehavior.EnableFiltering = True
        Me.TreeListLookUpEdit1TreeList.OptionsView.ShowIndentAsRowStyle = True
        Me.TreeListLookUpEdit1TreeList.Size = New System.Drawing.Size(400, 200)
        Me.TreeListLookUpEdit1TreeList.TabIndex = 0
        '
        'YEREL_AYARLAR
        '
        Me.YEREL_AYARLAR.AutoSize = True
        Me.YEREL_AYARLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YEREL_AYARLAR.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YEREL_AYARLAR.ForeColor = System.Drawing.Color.Black
        Me.YEREL_AYARLAR.Location = New System.Drawing.Point(253, 0)
        Me.YEREL_AYARLAR.Name = "YEREL_AYARLAR"
        Me.YEREL_AYARLAR.Size = New System.Drawing.Size(728, 45)
        Me.YEREL_AYARLAR.TabIndex = 23
        Me.YEREL_AYARLAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KASA_AD_TXT
        '
        Me.KASA_AD_TXT.Location = New System.Drawing.Point(253, 264)
        Me.KASA_AD_TXT.Name = "KASA_AD_TXT"
        Me.KASA_AD_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KASA_AD_TXT.Properties.Appearance.Options.UseFont = True
        Me.KASA_AD_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.KASA_AD_TXT.Properties.View = Me.SearchLookUpEdit1View
        Me.KASA_AD_TXT.Size = New System.Drawing.Size(485, 22)
        Me.KASA_AD_TXT.TabIndex = 30
        '
        'SearchLookUpEdit1View
        '
        Me.SearchLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchLookUpEdit1View.Name = "SearchLookUpEdit1View"
        Me.SearchLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'VARSAYILAN_KASA
        '
        Me.VARSAYILAN_KASA.AutoSize = True
        Me.VARSAYILAN_KASA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VARSAYILAN_KASA.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VARSAYILAN_KASA.Location = New System.Drawing.Point(3, 261)
        Me.VARSAYILAN_KASA.Name = "VARSAYILAN_KASA"
        Me.VARSAYILAN_KASA.Size = New System.Drawing.Size(244, 27)
        Me.VARSAYILAN_KASA.TabIndex = 31
        Me.VARSAYILAN_KASA.Text = "KASA_AD"
        Me.VARSAYILAN_KASA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KATDET_CIK
        '
        Me.KATDET_CIK.Dock = System.Windows.Forms.DockStyle.Left
        Me.KATDET_CIK.FlatAppearance.BorderSize = 0
        Me.KATDET_CIK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KATDET_CIK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KATDET_CIK.Location = New System.Drawing.Point(250, 548)
        Me.KATDET_CIK.Margin = New System.Windows.Forms.Padding(0)
        Me.KATDET_CIK.Name = "KATDET_CIK"
        Me.KATDET_CIK.Size = New System.Drawing.Size(221, 52)
        Me.KATDET_CIK.TabIndex = 19
        Me.KATDET_CIK.Text = "KATDET_CIK"
        Me.KATDET_CIK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.KATDET_CIK.UseVisualStyleBackColor = True
        '
        'PORT_IP
        '
        Me.PORT_IP.Location = New System.Drawing.Point(3, 318)
        Me.PORT_IP.Name = "PORT_IP"
        Me.PORT_IP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PORT_IP.Properties.Appearance.Options.UseFont = True
        Me.PORT_IP.Size = New System.Drawing.Size(194, 22)
        Me.PORT_IP.TabIndex = 34
        Me.PORT_IP.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.99813!))
        Me.TableLayoutPanel1.Controls.Add(Me.FK_RESTORANT, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.YEMEK_SEPETI_SIPARISI_ALIR, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LOGALMA, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NORSATIA_PAKET_ENT, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TELEFON_SIPARISI_ALIR, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(250, 315)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.PANEL.SetRowSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(734, 54)
        Me.TableLayoutPanel1.TabIndex = 37
        '
        'FK_RESTORANT
        '
        Me.FK_RESTORANT.Location = New System.Drawing.Point(3, 3)
        Me.FK_RESTORANT.Name = "FK_RESTORANT"
        Me.FK_RESTORANT.Properties.Caption = "restorant"
        Me.FK_RESTORANT.Size = New System.Drawing.Size(177, 19)
        Me.FK_RESTORANT.TabIndex = 32
        '
        'YEMEK_SEPETI_SIPARISI_ALIR
        '
        Me.YEMEK_SEPETI_SIPARISI_ALIR.Location = New System.Drawing.Point(186, 3)
        Me.YEMEK_SEPETI_SIPARISI_ALIR.Name = "YEMEK_SEPETI_SIPARISI_ALIR"
        Me.YEMEK_SEPETI_SIPARISI_ALIR.Properties.Caption = "YEMEK_SEPETI"
        Me.YEMEK_SEPETI_SIPARISI_ALIR.Size = New System.Drawing.Size(177, 19)
        Me.YEMEK_SEPETI_SIPARISI_ALIR.TabIndex = 29
        '
        'LOGALMA
        '
        Me.LOGALMA.Location = New System.Drawing.Point(552, 3)
        Me.LOGALMA.Name = "LOGALMA"
        Me.LOGALMA.Properties.Caption = "Logal"
        Me.LOGALMA.Size = New System.Drawing.Size(75, 19)
        Me.LOGALMA.TabIndex = 35
        '
        'NORSATIA_PAKET_ENT
        '
        Me.NORSATIA_PAKET_ENT.Location = New System.Drawing.Point(369, 3)
        Me.NORSATIA_PAKET_ENT.Name = "NORSATIA_PAKET_ENT"
        Me.NORSATIA_PAKET_ENT.Properties.Caption = "NORSATIA_PAKET_ENT"
        Me.NORSATIA_PAKET_ENT.Size = New System.Drawing.Size(166, 19)
        Me.NORSATIA_PAKET_ENT.TabIndex = 36
        '
        'TELEFON_SIPARISI_ALIR
        '
        Me.TELEFON_SIPARISI_ALIR.Location = New System.Drawing.Point(3, 30)
        Me.TELEFON_SIPARISI_ALIR.Name = "TELEFON_SIPARISI_ALIR"
        Me.TELEFON_SIPARISI_ALIR.Properties.Caption = "TELEFON_SIPARIS"
        Me.TELEFON_SIPARISI_ALIR.Size = New System.Drawing.Size(177, 19)
        Me.TELEFON_SIPARISI_ALIR.TabIndex = 28
        '
        'TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA, 3)
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Location = New System.Drawing.Point(186, 30)
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Name = "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA"
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Properties.Caption = "Terazi etiketi bastığında tartım ekranını kapatma "
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Size = New System.Drawing.Size(485, 19)
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.TabIndex = 43
        '
        'IKINCI_EKRAN_NO
        '
        Me.IKINCI_EKRAN_NO.AutoSize = True
        Me.IKINCI_EKRAN_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IKINCI_EKRAN_NO.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.IKINCI_EKRAN_NO.Location = New System.Drawing.Point(3, 288)
        Me.IKINCI_EKRAN_NO.Name = "IKINCI_EKRAN_NO"
        Me.IKINCI_EKRAN_NO.Size = New System.Drawing.Size(244, 27)
        Me.IKINCI_EKRAN_NO.TabIndex = 39
        Me.IKINCI_EKRAN_NO.Text = "IKINCI_EKRAN_NO"
        Me.IKINCI_EKRAN_NO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IKINCI_EKRAN_NUMARSI
        '
        Me.IKINCI_EKRAN_NUMARSI.Location = New System.Drawing.Point(253, 291)
        Me.IKINCI_EKRAN_NUMARSI.Name = "IKINCI_EKRAN_NUMARSI"
        Me.IKINCI_EKRAN_NUMARSI.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.IKINCI_EKRAN_NUMARSI.Properties.Appearance.Options.UseFont = True
        Me.IKINCI_EKRAN_NUMARSI.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.IKINCI_EKRAN_NUMARSI.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.IKINCI_EKRAN_NUMARSI.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.IKINCI_EKRAN_NUMARSI.Size = New System.Drawing.Size(100, 22)
        Me.IKINCI_EKRAN_NUMARSI.TabIndex = 40
        '
        'ESZAMANLAMA_ETIKET_TXT
        '
        Me.ESZAMANLAMA_ETIKET_TXT.Location = New System.Drawing.Point(253, 399)
        Me.ESZAMANLAMA_ETIKET_TXT.Name = "ESZAMANLAMA_ETIKET_TXT"
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.Appearance.Options.UseFont = True
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.View = Me.GridView1
        Me.ESZAMANLAMA_ETIKET_TXT.Size = New System.Drawing.Size(485, 22)
        Me.ESZAMANLAMA_ETIKET_TXT.TabIndex = 41
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'ESZAMANLAMA_ETIKET
        '
        Me.ESZAMANLAMA_ETIKET.AutoSize = True
        Me.ESZAMANLAMA_ETIKET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ESZAMANLAMA_ETIKET.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ESZAMANLAMA_ETIKET.Location = New System.Drawing.Point(3, 396)
        Me.ESZAMANLAMA_ETIKET.Name = "ESZAMANLAMA_ETIKET"
        Me.ESZAMANLAMA_ETIKET.Size = New System.Drawing.Size(244, 27)
        Me.ESZAMANLAMA_ETIKET.TabIndex = 42
        Me.ESZAMANLAMA_ETIKET.Text = "ESZAMANLAMA_ETIKET"
        Me.ESZAMANLAMA_ETIKET.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 205.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TERAZI_MARKASI_TXT, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TERAZI_MAX_AGIRLIK, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TERAZI_COM_TXT, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(250, 153)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(666, 27)
        Me.TableLayoutPanel2.TabIndex = 44
        '
        'TERAZI_MARKASI_TXT
        '
        Me.TERAZI_MARKASI_TXT.Location = New System.Drawing.Point(3, 3)
        Me.TERAZI_MARKASI_TXT.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.TERAZI_MARKASI_TXT.Name = "TERAZI_MARKASI_TXT"
        Me.TERAZI_MARKASI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TERAZI_MARKASI_TXT.Properties.Appearance.Options.UseFont = True
        Me.TERAZI_MARKASI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TERAZI_MARKASI_TXT.Properties.Items.AddRange(New Object() {"CAS", "CASPDII", "DENSI", "DENSI-PC-1DC", "DIGI-DS-781", "DIGI-DS-782", "DIGI-DS-980", "DIGI-WIN", "HANA_KANTAR", "ISCALE", "METTLER", "TEM", "TEMMIDI", "T-SCALE", "UZAY"})
        Me.TERAZI_MARKASI_TXT.Properties.Sorted = True
        Me.TERAZI_MARKASI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.TERAZI_MARKASI_TXT.Size = New System.Drawing.Size(202, 22)
        Me.TERAZI_MARKASI_TXT.TabIndex = 14
        '
        'TERAZI_MAX_AGIRLIK
        '
        Me.TERAZI_MAX_AGIRLIK.Location = New System.Drawing.Point(300, 3)
        Me.TERAZI_MAX_AGIRLIK.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.TERAZI_MAX_AGIRLIK.Name = "TERAZI_MAX_AGIRLIK"
        Me.TERAZI_MAX_AGIRLIK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TERAZI_MAX_AGIRLIK.Properties.Appearance.Options.UseFont = True
        Me.TERAZI_MAX_AGIRLIK.Properties.Mask.BeepOnError = True
        Me.TERAZI_MAX_AGIRLIK.Properties.Mask.EditMask = "n0"
        Me.TERAZI_MAX_AGIRLIK.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TERAZI_MAX_AGIRLIK.Size = New System.Drawing.Size(94, 22)
        Me.TERAZI_MAX_AGIRLIK.TabIndex = 15
        '
        'TERAZI_COM_TXT
        '
        Me.TERAZI_COM_TXT.Location = New System.Drawing.Point(208, 3)
        Me.TERAZI_COM_TXT.Name = "TERAZI_COM_TXT"
        Me.TERAZI_COM_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TERAZI_COM_TXT.Properties.Appearance.Options.UseFont = True
        Me.TERAZI_COM_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TERAZI_COM_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.TERAZI_COM_TXT.Size = New System.Drawing.Size(86, 22)
        Me.TERAZI_COM_TXT.TabIndex = 17
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.50601!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.494!))
        Me.TableLayoutPanel3.Controls.Add(Me.RM_KOD_TXT, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.RM_DOSYA_YOLU, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(251, 181)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(732, 25)
        Me.TableLayoutPanel3.TabIndex = 45
        '
        'RM_KOD_TXT
        '
        Me.RM_KOD_TXT.Location = New System.Drawing.Point(3, 1)
        Me.RM_KOD_TXT.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.RM_KOD_TXT.Name = "RM_KOD_TXT"
        Me.RM_KOD_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RM_KOD_TXT.Properties.Appearance.Options.UseFont = True
        Me.RM_KOD_TXT.Size = New System.Drawing.Size(209, 22)
        Me.RM_KOD_TXT.TabIndex = 15
        '
        'RM_DOSYA_YOLU
        '
        Me.RM_DOSYA_YOLU.Location = New System.Drawing.Point(215, 1)
        Me.RM_DOSYA_YOLU.Margin = New System.Windows.Forms.Padding(0, 1, 3, 3)
        Me.RM_DOSYA_YOLU.Name = "RM_DOSYA_YOLU"
        Me.RM_DOSYA_YOLU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RM_DOSYA_YOLU.Properties.Appearance.Options.UseFont = True
        Me.RM_DOSYA_YOLU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.RM_DOSYA_YOLU.Size = New System.Drawing.Size(485, 22)
        Me.RM_DOSYA_YOLU.TabIndex = 16
        '
        'BIZERBA_YOL
        '
        Me.BIZERBA_YOL.Location = New System.Drawing.Point(253, 210)
        Me.BIZERBA_YOL.Name = "BIZERBA_YOL"
        Me.BIZERBA_YOL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BIZERBA_YOL.Properties.Appearance.Options.UseFont = True
        Me.BIZERBA_YOL.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.BIZERBA_YOL.Size = New System.Drawing.Size(485, 22)
        Me.BIZERBA_YOL.TabIndex = 25
        '
        'BIZERBA_DOSYA_YOLU
        '
        Me.BIZERBA_DOSYA_YOLU.AutoSize = True
        Me.BIZERBA_DOSYA_YOLU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BIZERBA_DOSYA_YOLU.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BIZERBA_DOSYA_YOLU.ForeColor = System.Drawing.Color.Maroon
        Me.BIZERBA_DOSYA_YOLU.Location = New System.Drawing.Point(3, 207)
        Me.BIZERBA_DOSYA_YOLU.Name = "BIZERBA_DOSYA_YOLU"
        Me.BIZERBA_DOSYA_YOLU.Size = New System.Drawing.Size(244, 27)
        Me.BIZERBA_DOSYA_YOLU.TabIndex = 26
        Me.BIZERBA_DOSYA_YOLU.Text = "BIZERBA_DOSYA_YOLU"
        Me.BIZERBA_DOSYA_YOLU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CEKMECE_COM
        '
        Me.CEKMECE_COM.Location = New System.Drawing.Point(253, 372)
        Me.CEKMECE_COM.Name = "CEKMECE_COM"
        Me.CEKMECE_COM.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CEKMECE_COM.Properties.Appearance.Options.UseFont = True
        Me.CEKMECE_COM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CEKMECE_COM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CEKMECE_COM.Size = New System.Drawing.Size(100, 22)
        Me.CEKMECE_COM.TabIndex = 38
        '
        'PARA_CEKMECE_USB_COM
        '
        Me.PARA_CEKMECE_USB_COM.AutoSize = True
        Me.PARA_CEKMECE_USB_COM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PARA_CEKMECE_USB_COM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PARA_CEKMECE_USB_COM.Location = New System.Drawing.Point(3, 369)
        Me.PARA_CEKMECE_USB_COM.Name = "PARA_CEKMECE_USB_COM"
        Me.PARA_CEKMECE_USB_COM.Size = New System.Drawing.Size(244, 27)
        Me.PARA_CEKMECE_USB_COM.TabIndex = 33
        Me.PARA_CEKMECE_USB_COM.Text = "PARA_CEKMECE_USB_COM"
        Me.PARA_CEKMECE_USB_COM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.42857!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.57143!))
        Me.TableLayoutPanel4.Controls.Add(Me.POS_GOSTERGE_KAC_KAREKTER_TXT, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.GOSTERGE_PORTU, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(250, 126)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(525, 27)
        Me.TableLayoutPanel4.TabIndex = 46
        '
        'POS_GOSTERGE_KAC_KAREKTER_TXT
        '
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Location = New System.Drawing.Point(3, 1)
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Margin = New System.Windows.Forms.Padding(3, 1, 0, 3)
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Name = "POS_GOSTERGE_KAC_KAREKTER_TXT"
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Appearance.Options.UseFont = True
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Items.AddRange(New Object() {"40", "8"})
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Size = New System.Drawing.Size(98, 22)
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.TabIndex = 12
        '
        'GOSTERGE_PORTU
        '
        Me.GOSTERGE_PORTU.Location = New System.Drawing.Point(104, 0)
        Me.GOSTERGE_PORTU.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GOSTERGE_PORTU.Name = "GOSTERGE_PORTU"
        Me.GOSTERGE_PORTU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GOSTERGE_PORTU.Properties.Appearance.Options.UseFont = True
        Me.GOSTERGE_PORTU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GOSTERGE_PORTU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.GOSTERGE_PORTU.Size = New System.Drawing.Size(100, 22)
        Me.GOSTERGE_PORTU.TabIndex = 13
        '
        'kullanilacalGruplar
        '
        Me.kullanilacalGruplar.AutoSize = True
        Me.kullanilacalGruplar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kullanilacalGruplar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kullanilacalGruplar.Location = New System.Drawing.Point(3, 423)
        Me.kullanilacalGruplar.Name = "kullanilacalGruplar"
        Me.kullanilacalGruplar.Size = New System.Drawing.Size(244, 125)
        Me.kullanilacalGruplar.TabIndex = 47
        Me.kullanilacalGruplar.Text = "kullanilacalGruplar"
        Me.kullanilacalGruplar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grupPanel
        '
        Me.grupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grupPanel.Enabled = False
        Me.grupPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.grupPanel.Location = New System.Drawing.Point(253, 426)
        Me.grupPanel.Name = "grupPanel"
        Me.grupPanel.Size = New System.Drawing.Size(728, 119)
        Me.grupPanel.TabIndex = 48
        '
        'AyarlarFrm
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 600)
        Me.Controls.Add(Me.PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AyarlarFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AYARLAR_FRM"
        Me.PANEL.ResumeLayout(False)
        Me.PANEL.PerformLayout()
        CType(Me.RAPOR_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADISYON_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPSON_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOKASYON_TLUE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeListLookUpEdit1TreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KASA_AD_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PORT_IP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.FK_RESTORANT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YEMEK_SEPETI_SIPARISI_ALIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOGALMA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NORSATIA_PAKET_ENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TELEFON_SIPARISI_ALIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IKINCI_EKRAN_NUMARSI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ESZAMANLAMA_ETIKET_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.TERAZI_MARKASI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_MAX_AGIRLIK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_COM_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.RM_KOD_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RM_DOSYA_YOLU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIZERBA_YOL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CEKMECE_COM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GOSTERGE_PORTU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PARA_CEKMECE_USB_COM As System.Windows.Forms.Label
    Friend WithEvents IKINCI_EKRAN_NO As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents YEMEK_SEPETI_SIPARISI_ALIR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grupPanel As System.Windows.Forms.FlowLayoutPanel
End Class
