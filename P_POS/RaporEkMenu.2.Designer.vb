<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RaporEkMenu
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        DIZAYN_XX = New ContextMenuStrip(components)
        DIZAYN = New ToolStripMenuItem()
        anaPanel = New MyTableLayoutPanel()
        zPanel = New MyTableLayoutPanel()
        Z_LISTESI = New DevExpress.XtraEditors.LabelControl()
        Z_URUNLU = New DevExpress.XtraEditors.LabelControl()
        Z_GRUPLU = New DevExpress.XtraEditors.LabelControl()
        Z_TARIH_ARALIKLI = New DevExpress.XtraEditors.LabelControl()
        yazPAnel = New MyTableLayoutPanel()
        FATURA_YAZ = New DevExpress.XtraEditors.LabelControl()
        GIDER_PUSULASI_YAZ = New DevExpress.XtraEditors.LabelControl()
        KUPON_YAZ = New DevExpress.XtraEditors.LabelControl()
        FIS_YAZ = New DevExpress.XtraEditors.LabelControl()
        taxfreePAnel = New MyTableLayoutPanel()
        TaxFreeYaz = New DevExpress.XtraEditors.LabelControl()
        closex = New DevExpress.XtraEditors.LabelControl()
        TaxFreeBul = New DevExpress.XtraEditors.LabelControl()
        xPanel = New MyTableLayoutPanel()
        PAKETCI_DURUM_RAPORU = New DevExpress.XtraEditors.LabelControl()
        PERSONEL_SATIS = New DevExpress.XtraEditors.LabelControl()
        X_URUNLU = New DevExpress.XtraEditors.LabelControl()
        DIZAYN_XX.SuspendLayout()
        anaPanel.SuspendLayout()
        zPanel.SuspendLayout()
        yazPAnel.SuspendLayout()
        taxfreePAnel.SuspendLayout()
        xPanel.SuspendLayout()
        SuspendLayout()
        ' 
        ' DIZAYN_XX
        ' 
        DIZAYN_XX.Font = New Font("Segoe UI Semibold", 15.75F, FontStyle.Bold)
        DIZAYN_XX.ImageScalingSize = New Size(24, 24)
        DIZAYN_XX.Items.AddRange(New ToolStripItem() {DIZAYN})
        DIZAYN_XX.Name = "ContextMenuStrip1"
        DIZAYN_XX.Size = New Size(160, 38)
        ' 
        ' DIZAYN
        ' 
        DIZAYN.Name = "DIZAYN"
        DIZAYN.Size = New Size(159, 34)
        DIZAYN.Text = "DIZAYN"
        ' 
        ' anaPanel
        ' 
        anaPanel.ColumnCount = 3
        anaPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        anaPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        anaPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        anaPanel.Controls.Add(zPanel, 0, 0)
        anaPanel.Controls.Add(yazPAnel, 0, 2)
        anaPanel.Controls.Add(taxfreePAnel, 0, 3)
        anaPanel.Controls.Add(xPanel, 0, 1)
        anaPanel.Dock = DockStyle.Fill
        anaPanel.Location = New Point(0, 0)
        anaPanel.Name = "anaPanel"
        anaPanel.RowCount = 4
        anaPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 25F))
        anaPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 25F))
        anaPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 25F))
        anaPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 25F))
        anaPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        anaPanel.Size = New Size(480, 400)
        anaPanel.TabIndex = 1
        ' 
        ' zPanel
        ' 
        zPanel.ColumnCount = 4
        anaPanel.SetColumnSpan(zPanel, 3)
        zPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        zPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        zPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        zPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        zPanel.Controls.Add(Z_LISTESI, 0, 0)
        zPanel.Controls.Add(Z_URUNLU, 1, 0)
        zPanel.Controls.Add(Z_GRUPLU, 2, 0)
        zPanel.Controls.Add(Z_TARIH_ARALIKLI, 3, 0)
        zPanel.Dock = DockStyle.Fill
        zPanel.Location = New Point(0, 0)
        zPanel.Margin = New Padding(0)
        zPanel.Name = "zPanel"
        zPanel.RowCount = 1
        zPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        zPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 100F))
        zPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 100F))
        zPanel.Size = New Size(480, 100)
        zPanel.TabIndex = 25
        ' 
        ' Z_LISTESI
        ' 
        Z_LISTESI.AllowHtmlString = True
        Z_LISTESI.Appearance.BackColor = Color.MediumBlue
        Z_LISTESI.Appearance.BorderColor = SystemColors.Control
        Z_LISTESI.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        Z_LISTESI.Appearance.ForeColor = Color.White
        Z_LISTESI.Appearance.ImageAlign = ContentAlignment.TopRight
        Z_LISTESI.Appearance.Options.UseBackColor = True
        Z_LISTESI.Appearance.Options.UseBorderColor = True
        Z_LISTESI.Appearance.Options.UseFont = True
        Z_LISTESI.Appearance.Options.UseForeColor = True
        Z_LISTESI.Appearance.Options.UseImageAlign = True
        Z_LISTESI.Appearance.Options.UseTextOptions = True
        Z_LISTESI.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Z_LISTESI.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Z_LISTESI.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Z_LISTESI.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Z_LISTESI.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Z_LISTESI.Dock = DockStyle.Fill
        Z_LISTESI.Location = New Point(1, 1)
        Z_LISTESI.Margin = New Padding(1)
        Z_LISTESI.Name = "Z_LISTESI"
        Z_LISTESI.Padding = New Padding(1)
        Z_LISTESI.Size = New Size(118, 98)
        Z_LISTESI.TabIndex = 22
        Z_LISTESI.Text = "Z Listersi"
        ' 
        ' Z_URUNLU
        ' 
        Z_URUNLU.AllowHtmlString = True
        Z_URUNLU.Appearance.BackColor = Color.RoyalBlue
        Z_URUNLU.Appearance.BorderColor = SystemColors.Control
        Z_URUNLU.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        Z_URUNLU.Appearance.ForeColor = Color.White
        Z_URUNLU.Appearance.ImageAlign = ContentAlignment.TopRight
        Z_URUNLU.Appearance.Options.UseBackColor = True
        Z_URUNLU.Appearance.Options.UseBorderColor = True
        Z_URUNLU.Appearance.Options.UseFont = True
        Z_URUNLU.Appearance.Options.UseForeColor = True
        Z_URUNLU.Appearance.Options.UseImageAlign = True
        Z_URUNLU.Appearance.Options.UseTextOptions = True
        Z_URUNLU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Z_URUNLU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Z_URUNLU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Z_URUNLU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Z_URUNLU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Z_URUNLU.ContextMenuStrip = DIZAYN_XX
        Z_URUNLU.Dock = DockStyle.Fill
        Z_URUNLU.Location = New Point(121, 1)
        Z_URUNLU.Margin = New Padding(1)
        Z_URUNLU.Name = "Z_URUNLU"
        Z_URUNLU.Padding = New Padding(1)
        Z_URUNLU.Size = New Size(118, 98)
        Z_URUNLU.TabIndex = 19
        Z_URUNLU.Tag = ""
        Z_URUNLU.Text = "Z urunlu"
        ' 
        ' Z_GRUPLU
        ' 
        Z_GRUPLU.AllowHtmlString = True
        Z_GRUPLU.Appearance.BackColor = Color.RoyalBlue
        Z_GRUPLU.Appearance.BorderColor = SystemColors.Control
        Z_GRUPLU.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        Z_GRUPLU.Appearance.ForeColor = Color.White
        Z_GRUPLU.Appearance.ImageAlign = ContentAlignment.TopRight
        Z_GRUPLU.Appearance.Options.UseBackColor = True
        Z_GRUPLU.Appearance.Options.UseBorderColor = True
        Z_GRUPLU.Appearance.Options.UseFont = True
        Z_GRUPLU.Appearance.Options.UseForeColor = True
        Z_GRUPLU.Appearance.Options.UseImageAlign = True
        Z_GRUPLU.Appearance.Options.UseTextOptions = True
        Z_GRUPLU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Z_GRUPLU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Z_GRUPLU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Z_GRUPLU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Z_GRUPLU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Z_GRUPLU.ContextMenuStrip = DIZAYN_XX
        Z_GRUPLU.Dock = DockStyle.Fill
        Z_GRUPLU.Location = New Point(241, 1)
        Z_GRUPLU.Margin = New Padding(1)
        Z_GRUPLU.Name = "Z_GRUPLU"
        Z_GRUPLU.Padding = New Padding(1)
        Z_GRUPLU.Size = New Size(118, 98)
        Z_GRUPLU.TabIndex = 20
        Z_GRUPLU.Tag = ""
        Z_GRUPLU.Text = "Z Gruplu"
        ' 
        ' Z_TARIH_ARALIKLI
        ' 
        Z_TARIH_ARALIKLI.AllowHtmlString = True
        Z_TARIH_ARALIKLI.Appearance.BackColor = Color.RoyalBlue
        Z_TARIH_ARALIKLI.Appearance.BorderColor = SystemColors.Control
        Z_TARIH_ARALIKLI.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        Z_TARIH_ARALIKLI.Appearance.ForeColor = Color.White
        Z_TARIH_ARALIKLI.Appearance.ImageAlign = ContentAlignment.TopRight
        Z_TARIH_ARALIKLI.Appearance.Options.UseBackColor = True
        Z_TARIH_ARALIKLI.Appearance.Options.UseBorderColor = True
        Z_TARIH_ARALIKLI.Appearance.Options.UseFont = True
        Z_TARIH_ARALIKLI.Appearance.Options.UseForeColor = True
        Z_TARIH_ARALIKLI.Appearance.Options.UseImageAlign = True
        Z_TARIH_ARALIKLI.Appearance.Options.UseTextOptions = True
        Z_TARIH_ARALIKLI.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Z_TARIH_ARALIKLI.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Z_TARIH_ARALIKLI.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Z_TARIH_ARALIKLI.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Z_TARIH_ARALIKLI.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Z_TARIH_ARALIKLI.ContextMenuStrip = DIZAYN_XX
        Z_TARIH_ARALIKLI.Dock = DockStyle.Fill
        Z_TARIH_ARALIKLI.Location = New Point(361, 1)
        Z_TARIH_ARALIKLI.Margin = New Padding(1)
        Z_TARIH_ARALIKLI.Name = "Z_TARIH_ARALIKLI"
        Z_TARIH_ARALIKLI.Padding = New Padding(1)
        Z_TARIH_ARALIKLI.Size = New Size(118, 98)
        Z_TARIH_ARALIKLI.TabIndex = 21
        Z_TARIH_ARALIKLI.Text = "Z 1999..2200"
        ' 
        ' yazPAnel
        ' 
        yazPAnel.ColumnCount = 4
        anaPanel.SetColumnSpan(yazPAnel, 3)
        yazPAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        yazPAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        yazPAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        yazPAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25F))
        yazPAnel.Controls.Add(FATURA_YAZ, 0, 0)
        yazPAnel.Controls.Add(GIDER_PUSULASI_YAZ, 1, 0)
        yazPAnel.Controls.Add(KUPON_YAZ, 3, 0)
        yazPAnel.Controls.Add(FIS_YAZ, 2, 0)
        yazPAnel.Dock = DockStyle.Fill
        yazPAnel.Location = New Point(0, 200)
        yazPAnel.Margin = New Padding(0)
        yazPAnel.Name = "yazPAnel"
        yazPAnel.RowCount = 1
        yazPAnel.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        yazPAnel.RowStyles.Add(New RowStyle(SizeType.Absolute, 100F))
        yazPAnel.Size = New Size(480, 100)
        yazPAnel.TabIndex = 26
        ' 
        ' FATURA_YAZ
        ' 
        FATURA_YAZ.AllowHtmlString = True
        FATURA_YAZ.Appearance.BackColor = Color.CornflowerBlue
        FATURA_YAZ.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        FATURA_YAZ.Appearance.ForeColor = Color.White
        FATURA_YAZ.Appearance.Options.UseBackColor = True
        FATURA_YAZ.Appearance.Options.UseFont = True
        FATURA_YAZ.Appearance.Options.UseForeColor = True
        FATURA_YAZ.Appearance.Options.UseTextOptions = True
        FATURA_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        FATURA_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        FATURA_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        FATURA_YAZ.Dock = DockStyle.Fill
        FATURA_YAZ.Location = New Point(1, 1)
        FATURA_YAZ.Margin = New Padding(1)
        FATURA_YAZ.Name = "FATURA_YAZ"
        FATURA_YAZ.Size = New Size(118, 98)
        FATURA_YAZ.TabIndex = 1
        FATURA_YAZ.Text = "FATURA_YAZ"
        ' 
        ' GIDER_PUSULASI_YAZ
        ' 
        GIDER_PUSULASI_YAZ.AllowHtmlString = True
        GIDER_PUSULASI_YAZ.Appearance.BackColor = Color.CornflowerBlue
        GIDER_PUSULASI_YAZ.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        GIDER_PUSULASI_YAZ.Appearance.ForeColor = Color.White
        GIDER_PUSULASI_YAZ.Appearance.Options.UseBackColor = True
        GIDER_PUSULASI_YAZ.Appearance.Options.UseFont = True
        GIDER_PUSULASI_YAZ.Appearance.Options.UseForeColor = True
        GIDER_PUSULASI_YAZ.Appearance.Options.UseTextOptions = True
        GIDER_PUSULASI_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        GIDER_PUSULASI_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        GIDER_PUSULASI_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        GIDER_PUSULASI_YAZ.Dock = DockStyle.Fill
        GIDER_PUSULASI_YAZ.Location = New Point(121, 1)
        GIDER_PUSULASI_YAZ.Margin = New Padding(1)
        GIDER_PUSULASI_YAZ.Name = "GIDER_PUSULASI_YAZ"
        GIDER_PUSULASI_YAZ.Size = New Size(118, 98)
        GIDER_PUSULASI_YAZ.TabIndex = 2
        GIDER_PUSULASI_YAZ.Text = "GIDER_PUSULASI_YAZ"
        ' 
        ' KUPON_YAZ
        ' 
        KUPON_YAZ.AllowHtmlString = True
        KUPON_YAZ.Appearance.BackColor = Color.CornflowerBlue
        KUPON_YAZ.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        KUPON_YAZ.Appearance.ForeColor = Color.White
        KUPON_YAZ.Appearance.Options.UseBackColor = True
        KUPON_YAZ.Appearance.Options.UseFont = True
        KUPON_YAZ.Appearance.Options.UseForeColor = True
        KUPON_YAZ.Appearance.Options.UseTextOptions = True
        KUPON_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        KUPON_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        KUPON_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        KUPON_YAZ.ContextMenuStrip = DIZAYN_XX
        KUPON_YAZ.Dock = DockStyle.Fill
        KUPON_YAZ.Location = New Point(361, 1)
        KUPON_YAZ.Margin = New Padding(1)
        KUPON_YAZ.Name = "KUPON_YAZ"
        KUPON_YAZ.Size = New Size(118, 98)
        KUPON_YAZ.TabIndex = 4
        KUPON_YAZ.Text = "KUPON_YAZ"
        ' 
        ' FIS_YAZ
        ' 
        FIS_YAZ.AllowHtmlString = True
        FIS_YAZ.Appearance.BackColor = Color.CornflowerBlue
        FIS_YAZ.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        FIS_YAZ.Appearance.ForeColor = Color.White
        FIS_YAZ.Appearance.Options.UseBackColor = True
        FIS_YAZ.Appearance.Options.UseFont = True
        FIS_YAZ.Appearance.Options.UseForeColor = True
        FIS_YAZ.Appearance.Options.UseTextOptions = True
        FIS_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        FIS_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        FIS_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        FIS_YAZ.Dock = DockStyle.Fill
        FIS_YAZ.Location = New Point(241, 1)
        FIS_YAZ.Margin = New Padding(1)
        FIS_YAZ.Name = "FIS_YAZ"
        FIS_YAZ.Size = New Size(118, 98)
        FIS_YAZ.TabIndex = 3
        FIS_YAZ.Text = "FIS_YAZ"
        ' 
        ' taxfreePAnel
        ' 
        taxfreePAnel.ColumnCount = 3
        anaPanel.SetColumnSpan(taxfreePAnel, 3)
        taxfreePAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        taxfreePAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33334F))
        taxfreePAnel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33334F))
        taxfreePAnel.Controls.Add(TaxFreeYaz, 0, 0)
        taxfreePAnel.Controls.Add(closex, 2, 0)
        taxfreePAnel.Controls.Add(TaxFreeBul, 1, 0)
        taxfreePAnel.Dock = DockStyle.Fill
        taxfreePAnel.Location = New Point(0, 300)
        taxfreePAnel.Margin = New Padding(0)
        taxfreePAnel.Name = "taxfreePAnel"
        taxfreePAnel.RowCount = 1
        taxfreePAnel.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        taxfreePAnel.RowStyles.Add(New RowStyle(SizeType.Absolute, 100F))
        taxfreePAnel.Size = New Size(480, 100)
        taxfreePAnel.TabIndex = 27
        ' 
        ' TaxFreeYaz
        ' 
        TaxFreeYaz.AllowHtmlString = True
        TaxFreeYaz.Appearance.BackColor = Color.DarkBlue
        TaxFreeYaz.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        TaxFreeYaz.Appearance.ForeColor = Color.White
        TaxFreeYaz.Appearance.Options.UseBackColor = True
        TaxFreeYaz.Appearance.Options.UseFont = True
        TaxFreeYaz.Appearance.Options.UseForeColor = True
        TaxFreeYaz.Appearance.Options.UseTextOptions = True
        TaxFreeYaz.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        TaxFreeYaz.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        TaxFreeYaz.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        TaxFreeYaz.Dock = DockStyle.Fill
        TaxFreeYaz.Location = New Point(1, 1)
        TaxFreeYaz.Margin = New Padding(1)
        TaxFreeYaz.Name = "TaxFreeYaz"
        TaxFreeYaz.Size = New Size(157, 98)
        TaxFreeYaz.TabIndex = 7
        TaxFreeYaz.Text = "TaxFree"
        ' 
        ' closex
        ' 
        closex.Appearance.BackColor = Color.Crimson
        closex.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        closex.Appearance.ForeColor = Color.White
        closex.Appearance.Image = My.Resources.Resources.kapatBeyaz32
        closex.Appearance.Options.UseBackColor = True
        closex.Appearance.Options.UseFont = True
        closex.Appearance.Options.UseForeColor = True
        closex.Appearance.Options.UseImage = True
        closex.Dock = DockStyle.Fill
        closex.Location = New Point(320, 1)
        closex.Margin = New Padding(1)
        closex.Name = "closex"
        closex.Size = New Size(159, 98)
        closex.TabIndex = 6
        ' 
        ' TaxFreeBul
        ' 
        TaxFreeBul.AllowHtmlString = True
        TaxFreeBul.Appearance.BackColor = Color.DarkBlue
        TaxFreeBul.Appearance.Font = New Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        TaxFreeBul.Appearance.ForeColor = Color.White
        TaxFreeBul.Appearance.Options.UseBackColor = True
        TaxFreeBul.Appearance.Options.UseFont = True
        TaxFreeBul.Appearance.Options.UseForeColor = True
        TaxFreeBul.Appearance.Options.UseTextOptions = True
        TaxFreeBul.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        TaxFreeBul.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        TaxFreeBul.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        TaxFreeBul.Dock = DockStyle.Fill
        TaxFreeBul.Location = New Point(160, 1)
        TaxFreeBul.Margin = New Padding(1)
        TaxFreeBul.Name = "TaxFreeBul"
        TaxFreeBul.Size = New Size(158, 98)
        TaxFreeBul.TabIndex = 8
        TaxFreeBul.Text = "TaxFreeBul"
        ' 
        ' xPanel
        ' 
        xPanel.ColumnCount = 3
        anaPanel.SetColumnSpan(xPanel, 3)
        xPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        xPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        xPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.33333F))
        xPanel.Controls.Add(PAKETCI_DURUM_RAPORU, 1, 0)
        xPanel.Controls.Add(PERSONEL_SATIS, 0, 0)
        xPanel.Controls.Add(X_URUNLU, 2, 0)
        xPanel.Dock = DockStyle.Fill
        xPanel.Location = New Point(0, 100)
        xPanel.Margin = New Padding(0)
        xPanel.Name = "xPanel"
        xPanel.RowCount = 1
        xPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        xPanel.Size = New Size(480, 100)
        xPanel.TabIndex = 28
        ' 
        ' PAKETCI_DURUM_RAPORU
        ' 
        PAKETCI_DURUM_RAPORU.AllowHtmlString = True
        PAKETCI_DURUM_RAPORU.Appearance.BackColor = Color.RosyBrown
        PAKETCI_DURUM_RAPORU.Appearance.BorderColor = SystemColors.Control
        PAKETCI_DURUM_RAPORU.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        PAKETCI_DURUM_RAPORU.Appearance.ForeColor = Color.White
        PAKETCI_DURUM_RAPORU.Appearance.ImageAlign = ContentAlignment.TopRight
        PAKETCI_DURUM_RAPORU.Appearance.Options.UseBackColor = True
        PAKETCI_DURUM_RAPORU.Appearance.Options.UseBorderColor = True
        PAKETCI_DURUM_RAPORU.Appearance.Options.UseFont = True
        PAKETCI_DURUM_RAPORU.Appearance.Options.UseForeColor = True
        PAKETCI_DURUM_RAPORU.Appearance.Options.UseImageAlign = True
        PAKETCI_DURUM_RAPORU.Appearance.Options.UseTextOptions = True
        PAKETCI_DURUM_RAPORU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PAKETCI_DURUM_RAPORU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        PAKETCI_DURUM_RAPORU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        PAKETCI_DURUM_RAPORU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        PAKETCI_DURUM_RAPORU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PAKETCI_DURUM_RAPORU.ContextMenuStrip = DIZAYN_XX
        PAKETCI_DURUM_RAPORU.Dock = DockStyle.Fill
        PAKETCI_DURUM_RAPORU.Location = New Point(160, 1)
        PAKETCI_DURUM_RAPORU.Margin = New Padding(1)
        PAKETCI_DURUM_RAPORU.Name = "PAKETCI_DURUM_RAPORU"
        PAKETCI_DURUM_RAPORU.Padding = New Padding(1)
        PAKETCI_DURUM_RAPORU.Size = New Size(157, 98)
        PAKETCI_DURUM_RAPORU.TabIndex = 25
        PAKETCI_DURUM_RAPORU.Tag = ""
        PAKETCI_DURUM_RAPORU.Text = "PAKETCI_DURUM_RAPORU"
        ' 
        ' PERSONEL_SATIS
        ' 
        PERSONEL_SATIS.AllowHtmlString = True
        PERSONEL_SATIS.Appearance.BackColor = Color.SaddleBrown
        PERSONEL_SATIS.Appearance.BorderColor = SystemColors.Control
        PERSONEL_SATIS.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        PERSONEL_SATIS.Appearance.ForeColor = Color.White
        PERSONEL_SATIS.Appearance.ImageAlign = ContentAlignment.TopRight
        PERSONEL_SATIS.Appearance.Options.UseBackColor = True
        PERSONEL_SATIS.Appearance.Options.UseBorderColor = True
        PERSONEL_SATIS.Appearance.Options.UseFont = True
        PERSONEL_SATIS.Appearance.Options.UseForeColor = True
        PERSONEL_SATIS.Appearance.Options.UseImageAlign = True
        PERSONEL_SATIS.Appearance.Options.UseTextOptions = True
        PERSONEL_SATIS.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PERSONEL_SATIS.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        PERSONEL_SATIS.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        PERSONEL_SATIS.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        PERSONEL_SATIS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PERSONEL_SATIS.ContextMenuStrip = DIZAYN_XX
        PERSONEL_SATIS.Dock = DockStyle.Fill
        PERSONEL_SATIS.Location = New Point(1, 1)
        PERSONEL_SATIS.Margin = New Padding(1)
        PERSONEL_SATIS.Name = "PERSONEL_SATIS"
        PERSONEL_SATIS.Padding = New Padding(1)
        PERSONEL_SATIS.Size = New Size(157, 98)
        PERSONEL_SATIS.TabIndex = 24
        PERSONEL_SATIS.Tag = ""
        PERSONEL_SATIS.Text = "P satis"
        ' 
        ' X_URUNLU
        ' 
        X_URUNLU.AllowHtmlString = True
        X_URUNLU.Appearance.BackColor = Color.OliveDrab
        X_URUNLU.Appearance.BorderColor = SystemColors.Control
        X_URUNLU.Appearance.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        X_URUNLU.Appearance.ForeColor = Color.White
        X_URUNLU.Appearance.ImageAlign = ContentAlignment.TopRight
        X_URUNLU.Appearance.Options.UseBackColor = True
        X_URUNLU.Appearance.Options.UseBorderColor = True
        X_URUNLU.Appearance.Options.UseFont = True
        X_URUNLU.Appearance.Options.UseForeColor = True
        X_URUNLU.Appearance.Options.UseImageAlign = True
        X_URUNLU.Appearance.Options.UseTextOptions = True
        X_URUNLU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        X_URUNLU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        X_URUNLU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        X_URUNLU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        X_URUNLU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        X_URUNLU.ContextMenuStrip = DIZAYN_XX
        X_URUNLU.Dock = DockStyle.Fill
        X_URUNLU.Location = New Point(319, 1)
        X_URUNLU.Margin = New Padding(1)
        X_URUNLU.Name = "X_URUNLU"
        X_URUNLU.Padding = New Padding(1)
        X_URUNLU.Size = New Size(160, 98)
        X_URUNLU.TabIndex = 23
        X_URUNLU.Tag = ""
        X_URUNLU.Text = "X urunlu"
        ' 
        ' RaporEkMenu
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(480, 400)
        ControlBox = False
        Controls.Add(anaPanel)
        FormBorderStyle = FormBorderStyle.None
        MaximizeBox = False
        MinimizeBox = False
        Name = "RaporEkMenu"
        DIZAYN_XX.ResumeLayout(False)
        anaPanel.ResumeLayout(False)
        zPanel.ResumeLayout(False)
        zPanel.PerformLayout()
        yazPAnel.ResumeLayout(False)
        yazPAnel.PerformLayout()
        taxfreePAnel.ResumeLayout(False)
        taxfreePAnel.PerformLayout()
        xPanel.ResumeLayout(False)
        xPanel.PerformLayout()
        ResumeLayout(False)
    End Sub

End Class
