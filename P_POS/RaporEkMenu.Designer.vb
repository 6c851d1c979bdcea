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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DIZAYN_XX = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.zPanel = New P_POS.MyTableLayoutPanel()
        Me.Z_LISTESI = New DevExpress.XtraEditors.LabelControl()
        Me.Z_URUNLU = New DevExpress.XtraEditors.LabelControl()
        Me.Z_GRUPLU = New DevExpress.XtraEditors.LabelControl()
        Me.Z_TARIH_ARALIKLI = New DevExpress.XtraEditors.LabelControl()
        Me.yazPAnel = New P_POS.MyTableLayoutPanel()
        Me.FATURA_YAZ = New DevExpress.XtraEditors.LabelControl()
        Me.GIDER_PUSULASI_YAZ = New DevExpress.XtraEditors.LabelControl()
        Me.KUPON_YAZ = New DevExpress.XtraEditors.LabelControl()
        Me.FIS_YAZ = New DevExpress.XtraEditors.LabelControl()
        Me.taxfreePAnel = New P_POS.MyTableLayoutPanel()
        Me.TaxFreeYaz = New DevExpress.XtraEditors.LabelControl()
        Me.closex = New DevExpress.XtraEditors.LabelControl()
        Me.TaxFreeBul = New DevExpress.XtraEditors.LabelControl()
        Me.xPanel = New P_POS.MyTableLayoutPanel()
        Me.PAKETCI_DURUM_RAPORU = New DevExpress.XtraEditors.LabelControl()
        Me.PERSONEL_SATIS = New DevExpress.XtraEditors.LabelControl()
        Me.X_URUNLU = New DevExpress.XtraEditors.LabelControl()
        Me.DIZAYN_XX.SuspendLayout()
        Me.anaPanel.SuspendLayout()
        Me.zPanel.SuspendLayout()
        Me.yazPAnel.SuspendLayout()
        Me.taxfreePAnel.SuspendLayout()
        Me.xPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DIZAYN_XX
        '
        Me.DIZAYN_XX.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DIZAYN_XX.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.DIZAYN_XX.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DIZAYN_XX.Name = "ContextMenuStrip1"
        Me.DIZAYN_XX.Size = New System.Drawing.Size(160, 38)
        '
        'DIZAYN
        '
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Size = New System.Drawing.Size(159, 34)
        Me.DIZAYN.Text = "DIZAYN"
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 3
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anaPanel.Controls.Add(Me.zPanel, 0, 0)
        Me.anaPanel.Controls.Add(Me.yazPAnel, 0, 2)
        Me.anaPanel.Controls.Add(Me.taxfreePAnel, 0, 3)
        Me.anaPanel.Controls.Add(Me.xPanel, 0, 1)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 4
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anaPanel.Size = New System.Drawing.Size(480, 400)
        Me.anaPanel.TabIndex = 1
        '
        'zPanel
        '
        Me.zPanel.ColumnCount = 4
        Me.anaPanel.SetColumnSpan(Me.zPanel, 3)
        Me.zPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.zPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.zPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.zPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.zPanel.Controls.Add(Me.Z_LISTESI, 0, 0)
        Me.zPanel.Controls.Add(Me.Z_URUNLU, 1, 0)
        Me.zPanel.Controls.Add(Me.Z_GRUPLU, 2, 0)
        Me.zPanel.Controls.Add(Me.Z_TARIH_ARALIKLI, 3, 0)
        Me.zPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zPanel.Location = New System.Drawing.Point(0, 0)
        Me.zPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.zPanel.Name = "zPanel"
        Me.zPanel.RowCount = 1
        Me.zPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.zPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.zPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.zPanel.Size = New System.Drawing.Size(480, 100)
        Me.zPanel.TabIndex = 25
        '
        'Z_LISTESI
        '
        Me.Z_LISTESI.AllowHtmlString = True
        Me.Z_LISTESI.Appearance.BackColor = System.Drawing.Color.MediumBlue
        Me.Z_LISTESI.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Z_LISTESI.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z_LISTESI.Appearance.ForeColor = System.Drawing.Color.White
        Me.Z_LISTESI.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Z_LISTESI.Appearance.Options.UseBackColor = True
        Me.Z_LISTESI.Appearance.Options.UseBorderColor = True
        Me.Z_LISTESI.Appearance.Options.UseFont = True
        Me.Z_LISTESI.Appearance.Options.UseForeColor = True
        Me.Z_LISTESI.Appearance.Options.UseImageAlign = True
        Me.Z_LISTESI.Appearance.Options.UseTextOptions = True
        Me.Z_LISTESI.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Z_LISTESI.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Z_LISTESI.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Z_LISTESI.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Z_LISTESI.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Z_LISTESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z_LISTESI.Location = New System.Drawing.Point(1, 1)
        Me.Z_LISTESI.Margin = New System.Windows.Forms.Padding(1)
        Me.Z_LISTESI.Name = "Z_LISTESI"
        Me.Z_LISTESI.Padding = New System.Windows.Forms.Padding(1)
        Me.Z_LISTESI.Size = New System.Drawing.Size(118, 98)
        Me.Z_LISTESI.TabIndex = 22
        Me.Z_LISTESI.Text = "Z Listersi"
        '
        'Z_URUNLU
        '
        Me.Z_URUNLU.AllowHtmlString = True
        Me.Z_URUNLU.Appearance.BackColor = System.Drawing.Color.RoyalBlue
        Me.Z_URUNLU.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Z_URUNLU.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z_URUNLU.Appearance.ForeColor = System.Drawing.Color.White
        Me.Z_URUNLU.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Z_URUNLU.Appearance.Options.UseBackColor = True
        Me.Z_URUNLU.Appearance.Options.UseBorderColor = True
        Me.Z_URUNLU.Appearance.Options.UseFont = True
        Me.Z_URUNLU.Appearance.Options.UseForeColor = True
        Me.Z_URUNLU.Appearance.Options.UseImageAlign = True
        Me.Z_URUNLU.Appearance.Options.UseTextOptions = True
        Me.Z_URUNLU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Z_URUNLU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Z_URUNLU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Z_URUNLU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Z_URUNLU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Z_URUNLU.ContextMenuStrip = Me.DIZAYN_XX
        Me.Z_URUNLU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z_URUNLU.Location = New System.Drawing.Point(121, 1)
        Me.Z_URUNLU.Margin = New System.Windows.Forms.Padding(1)
        Me.Z_URUNLU.Name = "Z_URUNLU"
        Me.Z_URUNLU.Padding = New System.Windows.Forms.Padding(1)
        Me.Z_URUNLU.Size = New System.Drawing.Size(118, 98)
        Me.Z_URUNLU.TabIndex = 19
        Me.Z_URUNLU.Tag = ""
        Me.Z_URUNLU.Text = "Z urunlu"
        '
        'Z_GRUPLU
        '
        Me.Z_GRUPLU.AllowHtmlString = True
        Me.Z_GRUPLU.Appearance.BackColor = System.Drawing.Color.RoyalBlue
        Me.Z_GRUPLU.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Z_GRUPLU.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z_GRUPLU.Appearance.ForeColor = System.Drawing.Color.White
        Me.Z_GRUPLU.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Z_GRUPLU.Appearance.Options.UseBackColor = True
        Me.Z_GRUPLU.Appearance.Options.UseBorderColor = True
        Me.Z_GRUPLU.Appearance.Options.UseFont = True
        Me.Z_GRUPLU.Appearance.Options.UseForeColor = True
        Me.Z_GRUPLU.Appearance.Options.UseImageAlign = True
        Me.Z_GRUPLU.Appearance.Options.UseTextOptions = True
        Me.Z_GRUPLU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Z_GRUPLU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Z_GRUPLU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Z_GRUPLU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Z_GRUPLU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Z_GRUPLU.ContextMenuStrip = Me.DIZAYN_XX
        Me.Z_GRUPLU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z_GRUPLU.Location = New System.Drawing.Point(241, 1)
        Me.Z_GRUPLU.Margin = New System.Windows.Forms.Padding(1)
        Me.Z_GRUPLU.Name = "Z_GRUPLU"
        Me.Z_GRUPLU.Padding = New System.Windows.Forms.Padding(1)
        Me.Z_GRUPLU.Size = New System.Drawing.Size(118, 98)
        Me.Z_GRUPLU.TabIndex = 20
        Me.Z_GRUPLU.Tag = ""
        Me.Z_GRUPLU.Text = "Z Gruplu"
        '
        'Z_TARIH_ARALIKLI
        '
        Me.Z_TARIH_ARALIKLI.AllowHtmlString = True
        Me.Z_TARIH_ARALIKLI.Appearance.BackColor = System.Drawing.Color.RoyalBlue
        Me.Z_TARIH_ARALIKLI.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Z_TARIH_ARALIKLI.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z_TARIH_ARALIKLI.Appearance.ForeColor = System.Drawing.Color.White
        Me.Z_TARIH_ARALIKLI.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Z_TARIH_ARALIKLI.Appearance.Options.UseBackColor = True
        Me.Z_TARIH_ARALIKLI.Appearance.Options.UseBorderColor = True
        Me.Z_TARIH_ARALIKLI.Appearance.Options.UseFont = True
        Me.Z_TARIH_ARALIKLI.Appearance.Options.UseForeColor = True
        Me.Z_TARIH_ARALIKLI.Appearance.Options.UseImageAlign = True
        Me.Z_TARIH_ARALIKLI.Appearance.Options.UseTextOptions = True
        Me.Z_TARIH_ARALIKLI.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Z_TARIH_ARALIKLI.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Z_TARIH_ARALIKLI.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Z_TARIH_ARALIKLI.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Z_TARIH_ARALIKLI.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Z_TARIH_ARALIKLI.ContextMenuStrip = Me.DIZAYN_XX
        Me.Z_TARIH_ARALIKLI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z_TARIH_ARALIKLI.Location = New System.Drawing.Point(361, 1)
        Me.Z_TARIH_ARALIKLI.Margin = New System.Windows.Forms.Padding(1)
        Me.Z_TARIH_ARALIKLI.Name = "Z_TARIH_ARALIKLI"
        Me.Z_TARIH_ARALIKLI.Padding = New System.Windows.Forms.Padding(1)
        Me.Z_TARIH_ARALIKLI.Size = New System.Drawing.Size(118, 98)
        Me.Z_TARIH_ARALIKLI.TabIndex = 21
        Me.Z_TARIH_ARALIKLI.Text = "Z 1999..2200"
        '
        'yazPAnel
        '
        Me.yazPAnel.ColumnCount = 4
        Me.anaPanel.SetColumnSpan(Me.yazPAnel, 3)
        Me.yazPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazPAnel.Controls.Add(Me.FATURA_YAZ, 0, 0)
        Me.yazPAnel.Controls.Add(Me.GIDER_PUSULASI_YAZ, 1, 0)
        Me.yazPAnel.Controls.Add(Me.KUPON_YAZ, 3, 0)
        Me.yazPAnel.Controls.Add(Me.FIS_YAZ, 2, 0)
        Me.yazPAnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.yazPAnel.Location = New System.Drawing.Point(0, 200)
        Me.yazPAnel.Margin = New System.Windows.Forms.Padding(0)
        Me.yazPAnel.Name = "yazPAnel"
        Me.yazPAnel.RowCount = 1
        Me.yazPAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.yazPAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.yazPAnel.Size = New System.Drawing.Size(480, 100)
        Me.yazPAnel.TabIndex = 26
        '
        'FATURA_YAZ
        '
        Me.FATURA_YAZ.AllowHtmlString = True
        Me.FATURA_YAZ.Appearance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.FATURA_YAZ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FATURA_YAZ.Appearance.ForeColor = System.Drawing.Color.White
        Me.FATURA_YAZ.Appearance.Options.UseBackColor = True
        Me.FATURA_YAZ.Appearance.Options.UseFont = True
        Me.FATURA_YAZ.Appearance.Options.UseForeColor = True
        Me.FATURA_YAZ.Appearance.Options.UseTextOptions = True
        Me.FATURA_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.FATURA_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.FATURA_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.FATURA_YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FATURA_YAZ.Location = New System.Drawing.Point(1, 1)
        Me.FATURA_YAZ.Margin = New System.Windows.Forms.Padding(1)
        Me.FATURA_YAZ.Name = "FATURA_YAZ"
        Me.FATURA_YAZ.Size = New System.Drawing.Size(118, 98)
        Me.FATURA_YAZ.TabIndex = 1
        Me.FATURA_YAZ.Text = "FATURA_YAZ"
        '
        'GIDER_PUSULASI_YAZ
        '
        Me.GIDER_PUSULASI_YAZ.AllowHtmlString = True
        Me.GIDER_PUSULASI_YAZ.Appearance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.GIDER_PUSULASI_YAZ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GIDER_PUSULASI_YAZ.Appearance.ForeColor = System.Drawing.Color.White
        Me.GIDER_PUSULASI_YAZ.Appearance.Options.UseBackColor = True
        Me.GIDER_PUSULASI_YAZ.Appearance.Options.UseFont = True
        Me.GIDER_PUSULASI_YAZ.Appearance.Options.UseForeColor = True
        Me.GIDER_PUSULASI_YAZ.Appearance.Options.UseTextOptions = True
        Me.GIDER_PUSULASI_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GIDER_PUSULASI_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.GIDER_PUSULASI_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GIDER_PUSULASI_YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GIDER_PUSULASI_YAZ.Location = New System.Drawing.Point(121, 1)
        Me.GIDER_PUSULASI_YAZ.Margin = New System.Windows.Forms.Padding(1)
        Me.GIDER_PUSULASI_YAZ.Name = "GIDER_PUSULASI_YAZ"
        Me.GIDER_PUSULASI_YAZ.Size = New System.Drawing.Size(118, 98)
        Me.GIDER_PUSULASI_YAZ.TabIndex = 2
        Me.GIDER_PUSULASI_YAZ.Text = "GIDER_PUSULASI_YAZ"
        '
        'KUPON_YAZ
        '
        Me.KUPON_YAZ.AllowHtmlString = True
        Me.KUPON_YAZ.Appearance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KUPON_YAZ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KUPON_YAZ.Appearance.ForeColor = System.Drawing.Color.White
        Me.KUPON_YAZ.Appearance.Options.UseBackColor = True
        Me.KUPON_YAZ.Appearance.Options.UseFont = True
        Me.KUPON_YAZ.Appearance.Options.UseForeColor = True
        Me.KUPON_YAZ.Appearance.Options.UseTextOptions = True
        Me.KUPON_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.KUPON_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.KUPON_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.KUPON_YAZ.ContextMenuStrip = Me.DIZAYN_XX
        Me.KUPON_YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KUPON_YAZ.Location = New System.Drawing.Point(361, 1)
        Me.KUPON_YAZ.Margin = New System.Windows.Forms.Padding(1)
        Me.KUPON_YAZ.Name = "KUPON_YAZ"
        Me.KUPON_YAZ.Size = New System.Drawing.Size(118, 98)
        Me.KUPON_YAZ.TabIndex = 4
        Me.KUPON_YAZ.Text = "KUPON_YAZ"
        '
        'FIS_YAZ
        '
        Me.FIS_YAZ.AllowHtmlString = True
        Me.FIS_YAZ.Appearance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.FIS_YAZ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIS_YAZ.Appearance.ForeColor = System.Drawing.Color.White
        Me.FIS_YAZ.Appearance.Options.UseBackColor = True
        Me.FIS_YAZ.Appearance.Options.UseFont = True
        Me.FIS_YAZ.Appearance.Options.UseForeColor = True
        Me.FIS_YAZ.Appearance.Options.UseTextOptions = True
        Me.FIS_YAZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.FIS_YAZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.FIS_YAZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.FIS_YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIS_YAZ.Location = New System.Drawing.Point(241, 1)
        Me.FIS_YAZ.Margin = New System.Windows.Forms.Padding(1)
        Me.FIS_YAZ.Name = "FIS_YAZ"
        Me.FIS_YAZ.Size = New System.Drawing.Size(118, 98)
        Me.FIS_YAZ.TabIndex = 3
        Me.FIS_YAZ.Text = "FIS_YAZ"
        '
        'taxfreePAnel
        '
        Me.taxfreePAnel.ColumnCount = 3
        Me.anaPanel.SetColumnSpan(Me.taxfreePAnel, 3)
        Me.taxfreePAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.taxfreePAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.taxfreePAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.taxfreePAnel.Controls.Add(Me.TaxFreeYaz, 0, 0)
        Me.taxfreePAnel.Controls.Add(Me.closex, 2, 0)
        Me.taxfreePAnel.Controls.Add(Me.TaxFreeBul, 1, 0)
        Me.taxfreePAnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.taxfreePAnel.Location = New System.Drawing.Point(0, 300)
        Me.taxfreePAnel.Margin = New System.Windows.Forms.Padding(0)
        Me.taxfreePAnel.Name = "taxfreePAnel"
        Me.taxfreePAnel.RowCount = 1
        Me.taxfreePAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.taxfreePAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.taxfreePAnel.Size = New System.Drawing.Size(480, 100)
        Me.taxfreePAnel.TabIndex = 27
        '
        'TaxFreeYaz
        '
        Me.TaxFreeYaz.AllowHtmlString = True
        Me.TaxFreeYaz.Appearance.BackColor = System.Drawing.Color.DarkBlue
        Me.TaxFreeYaz.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TaxFreeYaz.Appearance.ForeColor = System.Drawing.Color.White
        Me.TaxFreeYaz.Appearance.Options.UseBackColor = True
        Me.TaxFreeYaz.Appearance.Options.UseFont = True
        Me.TaxFreeYaz.Appearance.Options.UseForeColor = True
        Me.TaxFreeYaz.Appearance.Options.UseTextOptions = True
        Me.TaxFreeYaz.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TaxFreeYaz.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.TaxFreeYaz.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.TaxFreeYaz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TaxFreeYaz.Location = New System.Drawing.Point(1, 1)
        Me.TaxFreeYaz.Margin = New System.Windows.Forms.Padding(1)
        Me.TaxFreeYaz.Name = "TaxFreeYaz"
        Me.TaxFreeYaz.Size = New System.Drawing.Size(157, 98)
        Me.TaxFreeYaz.TabIndex = 7
        Me.TaxFreeYaz.Text = "TaxFree"
        '
        'closex
        '
        Me.closex.Appearance.BackColor = System.Drawing.Color.Crimson
        Me.closex.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.closex.Appearance.ForeColor = System.Drawing.Color.White
        Me.closex.Appearance.Image = My.Resources.Resources.kapatBeyaz32
        Me.closex.Appearance.Options.UseBackColor = True
        Me.closex.Appearance.Options.UseFont = True
        Me.closex.Appearance.Options.UseForeColor = True
        Me.closex.Appearance.Options.UseImage = True
        Me.closex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.closex.Location = New System.Drawing.Point(320, 1)
        Me.closex.Margin = New System.Windows.Forms.Padding(1)
        Me.closex.Name = "closex"
        Me.closex.Size = New System.Drawing.Size(159, 98)
        Me.closex.TabIndex = 6
        '
        'TaxFreeBul
        '
        Me.TaxFreeBul.AllowHtmlString = True
        Me.TaxFreeBul.Appearance.BackColor = System.Drawing.Color.DarkBlue
        Me.TaxFreeBul.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TaxFreeBul.Appearance.ForeColor = System.Drawing.Color.White
        Me.TaxFreeBul.Appearance.Options.UseBackColor = True
        Me.TaxFreeBul.Appearance.Options.UseFont = True
        Me.TaxFreeBul.Appearance.Options.UseForeColor = True
        Me.TaxFreeBul.Appearance.Options.UseTextOptions = True
        Me.TaxFreeBul.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TaxFreeBul.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.TaxFreeBul.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.TaxFreeBul.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TaxFreeBul.Location = New System.Drawing.Point(160, 1)
        Me.TaxFreeBul.Margin = New System.Windows.Forms.Padding(1)
        Me.TaxFreeBul.Name = "TaxFreeBul"
        Me.TaxFreeBul.Size = New System.Drawing.Size(158, 98)
        Me.TaxFreeBul.TabIndex = 8
        Me.TaxFreeBul.Text = "TaxFreeBul"
        '
        'xPanel
        '
        Me.xPanel.ColumnCount = 3
        Me.anaPanel.SetColumnSpan(Me.xPanel, 3)
        Me.xPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.xPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.xPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.xPanel.Controls.Add(Me.PAKETCI_DURUM_RAPORU, 1, 0)
        Me.xPanel.Controls.Add(Me.PERSONEL_SATIS, 0, 0)
        Me.xPanel.Controls.Add(Me.X_URUNLU, 2, 0)
        Me.xPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xPanel.Location = New System.Drawing.Point(0, 100)
        Me.xPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.xPanel.Name = "xPanel"
        Me.xPanel.RowCount = 1
        Me.xPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.xPanel.Size = New System.Drawing.Size(480, 100)
        Me.xPanel.TabIndex = 28
        '
        'PAKETCI_DURUM_RAPORU
        '
        Me.PAKETCI_DURUM_RAPORU.AllowHtmlString = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.BackColor = System.Drawing.Color.RosyBrown
        Me.PAKETCI_DURUM_RAPORU.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.PAKETCI_DURUM_RAPORU.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PAKETCI_DURUM_RAPORU.Appearance.ForeColor = System.Drawing.Color.White
        Me.PAKETCI_DURUM_RAPORU.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.PAKETCI_DURUM_RAPORU.Appearance.Options.UseBackColor = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.Options.UseBorderColor = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.Options.UseFont = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.Options.UseForeColor = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.Options.UseImageAlign = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.Options.UseTextOptions = True
        Me.PAKETCI_DURUM_RAPORU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.PAKETCI_DURUM_RAPORU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.PAKETCI_DURUM_RAPORU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.PAKETCI_DURUM_RAPORU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.PAKETCI_DURUM_RAPORU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PAKETCI_DURUM_RAPORU.ContextMenuStrip = Me.DIZAYN_XX
        Me.PAKETCI_DURUM_RAPORU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKETCI_DURUM_RAPORU.Location = New System.Drawing.Point(160, 1)
        Me.PAKETCI_DURUM_RAPORU.Margin = New System.Windows.Forms.Padding(1)
        Me.PAKETCI_DURUM_RAPORU.Name = "PAKETCI_DURUM_RAPORU"
        Me.PAKETCI_DURUM_RAPORU.Padding = New System.Windows.Forms.Padding(1)
        Me.PAKETCI_DURUM_RAPORU.Size = New System.Drawing.Size(157, 98)
        Me.PAKETCI_DURUM_RAPORU.TabIndex = 25
        Me.PAKETCI_DURUM_RAPORU.Tag = ""
        Me.PAKETCI_DURUM_RAPORU.Text = "PAKETCI_DURUM_RAPORU"
        '
        'PERSONEL_SATIS
        '
        Me.PERSONEL_SATIS.AllowHtmlString = True
        Me.PERSONEL_SATIS.Appearance.BackColor = System.Drawing.Color.SaddleBrown
        Me.PERSONEL_SATIS.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.PERSONEL_SATIS.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PERSONEL_SATIS.Appearance.ForeColor = System.Drawing.Color.White
        Me.PERSONEL_SATIS.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.PERSONEL_SATIS.Appearance.Options.UseBackColor = True
        Me.PERSONEL_SATIS.Appearance.Options.UseBorderColor = True
        Me.PERSONEL_SATIS.Appearance.Options.UseFont = True
        Me.PERSONEL_SATIS.Appearance.Options.UseForeColor = True
        Me.PERSONEL_SATIS.Appearance.Options.UseImageAlign = True
        Me.PERSONEL_SATIS.Appearance.Options.UseTextOptions = True
        Me.PERSONEL_SATIS.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.PERSONEL_SATIS.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.PERSONEL_SATIS.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.PERSONEL_SATIS.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.PERSONEL_SATIS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PERSONEL_SATIS.ContextMenuStrip = Me.DIZAYN_XX
        Me.PERSONEL_SATIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PERSONEL_SATIS.Location = New System.Drawing.Point(1, 1)
        Me.PERSONEL_SATIS.Margin = New System.Windows.Forms.Padding(1)
        Me.PERSONEL_SATIS.Name = "PERSONEL_SATIS"
        Me.PERSONEL_SATIS.Padding = New System.Windows.Forms.Padding(1)
        Me.PERSONEL_SATIS.Size = New System.Drawing.Size(157, 98)
        Me.PERSONEL_SATIS.TabIndex = 24
        Me.PERSONEL_SATIS.Tag = ""
        Me.PERSONEL_SATIS.Text = "P satis"
        '
        'X_URUNLU
        '
        Me.X_URUNLU.AllowHtmlString = True
        Me.X_URUNLU.Appearance.BackColor = System.Drawing.Color.OliveDrab
        Me.X_URUNLU.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.X_URUNLU.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.X_URUNLU.Appearance.ForeColor = System.Drawing.Color.White
        Me.X_URUNLU.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.X_URUNLU.Appearance.Options.UseBackColor = True
        Me.X_URUNLU.Appearance.Options.UseBorderColor = True
        Me.X_URUNLU.Appearance.Options.UseFont = True
        Me.X_URUNLU.Appearance.Options.UseForeColor = True
        Me.X_URUNLU.Appearance.Options.UseImageAlign = True
        Me.X_URUNLU.Appearance.Options.UseTextOptions = True
        Me.X_URUNLU.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.X_URUNLU.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.X_URUNLU.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.X_URUNLU.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.X_URUNLU.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.X_URUNLU.ContextMenuStrip = Me.DIZAYN_XX
        Me.X_URUNLU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.X_URUNLU.Location = New System.Drawing.Point(319, 1)
        Me.X_URUNLU.Margin = New System.Windows.Forms.Padding(1)
        Me.X_URUNLU.Name = "X_URUNLU"
        Me.X_URUNLU.Padding = New System.Windows.Forms.Padding(1)
        Me.X_URUNLU.Size = New System.Drawing.Size(160, 98)
        Me.X_URUNLU.TabIndex = 23
        Me.X_URUNLU.Tag = ""
        Me.X_URUNLU.Text = "X urunlu"
        '
        'RaporEkMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RaporEkMenu"
        Me.DIZAYN_XX.ResumeLayout(False)
        Me.anaPanel.ResumeLayout(False)
        Me.zPanel.ResumeLayout(False)
        Me.zPanel.PerformLayout()
        Me.yazPAnel.ResumeLayout(False)
        Me.yazPAnel.PerformLayout()
        Me.taxfreePAnel.ResumeLayout(False)
        Me.taxfreePAnel.PerformLayout()
        Me.xPanel.ResumeLayout(False)
        Me.xPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents anaPanel As MyTableLayoutPanel
    Friend WithEvents TaxFreeBul As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TaxFreeYaz As DevExpress.XtraEditors.LabelControl
    Friend WithEvents KUPON_YAZ As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FIS_YAZ As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GIDER_PUSULASI_YAZ As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FATURA_YAZ As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Z_URUNLU As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Z_GRUPLU As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Z_TARIH_ARALIKLI As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Z_LISTESI As DevExpress.XtraEditors.LabelControl
    Friend WithEvents X_URUNLU As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PERSONEL_SATIS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents zPanel As MyTableLayoutPanel
    Friend WithEvents DIZAYN_XX As ContextMenuStrip
    Friend WithEvents DIZAYN As ToolStripMenuItem
    Friend WithEvents closex As DevExpress.XtraEditors.LabelControl
    Friend WithEvents yazPAnel As MyTableLayoutPanel
    Friend WithEvents taxfreePAnel As MyTableLayoutPanel
    Friend WithEvents xPanel As MyTableLayoutPanel
    Friend WithEvents PAKETCI_DURUM_RAPORU As DevExpress.XtraEditors.LabelControl
End Class
