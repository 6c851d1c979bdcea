<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaksitBilgileri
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
        Me.TAKSIT_PANEL = New P_POS.MyTableLayoutPanel()
        Me.TAKSIT_GUNU = New System.Windows.Forms.Label()
        Me.TAKSIT_KESIM_GUNU = New System.Windows.Forms.Label()
        Me.TAKSIT_SAYISI = New System.Windows.Forms.Label()
        Me.TAKSIT_GUNU_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.TAKSIT_KESIM_GUNU_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.TAKSIT_SAYISI_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.MAX_TAKSIT_SAYISI = New System.Windows.Forms.Label()
        Me.PESINAT_YUZDESI = New System.Windows.Forms.Label()
        Me.MAX_TAKSIT_SAYISI_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.PESINAT_YUZDESI_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.OK = New System.Windows.Forms.Button()
        Me.kapatKlayvePanel = New P_POS.MyTableLayoutPanel()
        Me.TAKSIT_BILGILERI = New P_POS.MyBaslik()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.klvyy = New System.Windows.Forms.Button()
        Me.AKSITLI_SATIS_CARISI_CHECK = New DevExpress.XtraEditors.CheckEdit()
        Me.TAKSITLI_SATIS_CARISI = New System.Windows.Forms.Label()
        Me.TAKSIT_PANEL.SuspendLayout()
        CType(Me.TAKSIT_GUNU_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAKSIT_KESIM_GUNU_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAKSIT_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX_TAKSIT_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PESINAT_YUZDESI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.kapatKlayvePanel.SuspendLayout()
        CType(Me.AKSITLI_SATIS_CARISI_CHECK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TAKSIT_PANEL
        '
        Me.TAKSIT_PANEL.ColumnCount = 2
        Me.TAKSIT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 186.0!))
        Me.TAKSIT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSIT_GUNU, 0, 2)
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSIT_KESIM_GUNU, 0, 3)
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSIT_SAYISI, 0, 4)
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSIT_GUNU_TXT, 1, 2)
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSIT_KESIM_GUNU_TXT, 1, 3)
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSIT_SAYISI_TXT, 1, 4)
        Me.TAKSIT_PANEL.Controls.Add(Me.MAX_TAKSIT_SAYISI, 0, 5)
        Me.TAKSIT_PANEL.Controls.Add(Me.PESINAT_YUZDESI, 0, 6)
        Me.TAKSIT_PANEL.Controls.Add(Me.MAX_TAKSIT_SAYISI_TXT, 1, 5)
        Me.TAKSIT_PANEL.Controls.Add(Me.PESINAT_YUZDESI_TXT, 1, 6)
        Me.TAKSIT_PANEL.Controls.Add(Me.OK, 1, 7)
        Me.TAKSIT_PANEL.Controls.Add(Me.kapatKlayvePanel, 0, 0)
        Me.TAKSIT_PANEL.Controls.Add(Me.AKSITLI_SATIS_CARISI_CHECK, 1, 1)
        Me.TAKSIT_PANEL.Controls.Add(Me.TAKSITLI_SATIS_CARISI, 0, 1)
        Me.TAKSIT_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAKSIT_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.TAKSIT_PANEL.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.TAKSIT_PANEL.Name = "TAKSIT_PANEL"
        Me.TAKSIT_PANEL.RowCount = 9
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        Me.TAKSIT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TAKSIT_PANEL.Size = New System.Drawing.Size(531, 303)
        Me.TAKSIT_PANEL.TabIndex = 1
        '
        'TAKSIT_GUNU
        '
        Me.TAKSIT_GUNU.AutoSize = True
        Me.TAKSIT_GUNU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAKSIT_GUNU.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_GUNU.Location = New System.Drawing.Point(3, 90)
        Me.TAKSIT_GUNU.Name = "TAKSIT_GUNU"
        Me.TAKSIT_GUNU.Size = New System.Drawing.Size(180, 30)
        Me.TAKSIT_GUNU.TabIndex = 0
        Me.TAKSIT_GUNU.Text = "TAKSIT_GUNU"
        Me.TAKSIT_GUNU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TAKSIT_KESIM_GUNU
        '
        Me.TAKSIT_KESIM_GUNU.AutoSize = True
        Me.TAKSIT_KESIM_GUNU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAKSIT_KESIM_GUNU.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_KESIM_GUNU.Location = New System.Drawing.Point(3, 120)
        Me.TAKSIT_KESIM_GUNU.Name = "TAKSIT_KESIM_GUNU"
        Me.TAKSIT_KESIM_GUNU.Size = New System.Drawing.Size(180, 30)
        Me.TAKSIT_KESIM_GUNU.TabIndex = 1
        Me.TAKSIT_KESIM_GUNU.Text = "TAKSIT_KESIM_GUNU"
        Me.TAKSIT_KESIM_GUNU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TAKSIT_SAYISI
        '
        Me.TAKSIT_SAYISI.AutoSize = True
        Me.TAKSIT_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAKSIT_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_SAYISI.Location = New System.Drawing.Point(3, 150)
        Me.TAKSIT_SAYISI.Name = "TAKSIT_SAYISI"
        Me.TAKSIT_SAYISI.Size = New System.Drawing.Size(180, 30)
        Me.TAKSIT_SAYISI.TabIndex = 2
        Me.TAKSIT_SAYISI.Text = "TAKSIT_SAYISI"
        Me.TAKSIT_SAYISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TAKSIT_GUNU_TXT
        '
        Me.TAKSIT_GUNU_TXT.Dock = System.Windows.Forms.DockStyle.Left
        Me.TAKSIT_GUNU_TXT.EditValue = ""
        Me.TAKSIT_GUNU_TXT.Location = New System.Drawing.Point(187, 91)
        Me.TAKSIT_GUNU_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.TAKSIT_GUNU_TXT.Name = "TAKSIT_GUNU_TXT"
        Me.TAKSIT_GUNU_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_GUNU_TXT.Properties.Appearance.Options.UseFont = True
        Me.TAKSIT_GUNU_TXT.Properties.Mask.BeepOnError = True
        Me.TAKSIT_GUNU_TXT.Properties.Mask.EditMask = "d"
        Me.TAKSIT_GUNU_TXT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TAKSIT_GUNU_TXT.Properties.MaxLength = 2
        Me.TAKSIT_GUNU_TXT.Size = New System.Drawing.Size(50, 26)
        Me.TAKSIT_GUNU_TXT.TabIndex = 4
        Me.TAKSIT_GUNU_TXT.Tag = "TAKSIT_GUNU"
        '
        'TAKSIT_KESIM_GUNU_TXT
        '
        Me.TAKSIT_KESIM_GUNU_TXT.Dock = System.Windows.Forms.DockStyle.Left
        Me.TAKSIT_KESIM_GUNU_TXT.Location = New System.Drawing.Point(187, 120)
        Me.TAKSIT_KESIM_GUNU_TXT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.TAKSIT_KESIM_GUNU_TXT.Name = "TAKSIT_KESIM_GUNU_TXT"
        Me.TAKSIT_KESIM_GUNU_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_KESIM_GUNU_TXT.Properties.Appearance.Options.UseFont = True
        Me.TAKSIT_KESIM_GUNU_TXT.Properties.Mask.BeepOnError = True
        Me.TAKSIT_KESIM_GUNU_TXT.Properties.Mask.EditMask = "d"
        Me.TAKSIT_KESIM_GUNU_TXT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TAKSIT_KESIM_GUNU_TXT.Properties.MaxLength = 2
        Me.TAKSIT_KESIM_GUNU_TXT.Size = New System.Drawing.Size(49, 26)
        Me.TAKSIT_KESIM_GUNU_TXT.TabIndex = 5
        Me.TAKSIT_KESIM_GUNU_TXT.Tag = "TAKSIT_KESIM_GUNU"
        '
        'TAKSIT_SAYISI_TXT
        '
        Me.TAKSIT_SAYISI_TXT.Dock = System.Windows.Forms.DockStyle.Left
        Me.TAKSIT_SAYISI_TXT.Location = New System.Drawing.Point(187, 150)
        Me.TAKSIT_SAYISI_TXT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.TAKSIT_SAYISI_TXT.Name = "TAKSIT_SAYISI_TXT"
        Me.TAKSIT_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.TAKSIT_SAYISI_TXT.Properties.Mask.BeepOnError = True
        Me.TAKSIT_SAYISI_TXT.Properties.Mask.EditMask = "d"
        Me.TAKSIT_SAYISI_TXT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TAKSIT_SAYISI_TXT.Properties.MaxLength = 3
        Me.TAKSIT_SAYISI_TXT.Size = New System.Drawing.Size(49, 26)
        Me.TAKSIT_SAYISI_TXT.TabIndex = 6
        Me.TAKSIT_SAYISI_TXT.Tag = "TAKSIT_SAYISI"
        '
        'MAX_TAKSIT_SAYISI
        '
        Me.MAX_TAKSIT_SAYISI.AutoSize = True
        Me.MAX_TAKSIT_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MAX_TAKSIT_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MAX_TAKSIT_SAYISI.Location = New System.Drawing.Point(3, 180)
        Me.MAX_TAKSIT_SAYISI.Name = "MAX_TAKSIT_SAYISI"
        Me.MAX_TAKSIT_SAYISI.Size = New System.Drawing.Size(180, 30)
        Me.MAX_TAKSIT_SAYISI.TabIndex = 7
        Me.MAX_TAKSIT_SAYISI.Text = "MAX_TAKSIT_SAYISI"
        Me.MAX_TAKSIT_SAYISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PESINAT_YUZDESI
        '
        Me.PESINAT_YUZDESI.AutoSize = True
        Me.PESINAT_YUZDESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PESINAT_YUZDESI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.PESINAT_YUZDESI.Location = New System.Drawing.Point(3, 210)
        Me.PESINAT_YUZDESI.Name = "PESINAT_YUZDESI"
        Me.PESINAT_YUZDESI.Size = New System.Drawing.Size(180, 30)
        Me.PESINAT_YUZDESI.TabIndex = 8
        Me.PESINAT_YUZDESI.Text = "PESINAT_YUZDESI"
        Me.PESINAT_YUZDESI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MAX_TAKSIT_SAYISI_TXT
        '
        Me.MAX_TAKSIT_SAYISI_TXT.Dock = System.Windows.Forms.DockStyle.Left
        Me.MAX_TAKSIT_SAYISI_TXT.Location = New System.Drawing.Point(187, 180)
        Me.MAX_TAKSIT_SAYISI_TXT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.MAX_TAKSIT_SAYISI_TXT.Name = "MAX_TAKSIT_SAYISI_TXT"
        Me.MAX_TAKSIT_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MAX_TAKSIT_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.MAX_TAKSIT_SAYISI_TXT.Properties.Mask.BeepOnError = True
        Me.MAX_TAKSIT_SAYISI_TXT.Properties.Mask.EditMask = "d"
        Me.MAX_TAKSIT_SAYISI_TXT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MAX_TAKSIT_SAYISI_TXT.Properties.MaxLength = 3
        Me.MAX_TAKSIT_SAYISI_TXT.Size = New System.Drawing.Size(49, 26)
        Me.MAX_TAKSIT_SAYISI_TXT.TabIndex = 9
        Me.MAX_TAKSIT_SAYISI_TXT.Tag = "MAX_TAKSIT_SAYISI"
        '
        'PESINAT_YUZDESI_TXT
        '
        Me.PESINAT_YUZDESI_TXT.Dock = System.Windows.Forms.DockStyle.Left
        Me.PESINAT_YUZDESI_TXT.EditValue = "10"
        Me.PESINAT_YUZDESI_TXT.Location = New System.Drawing.Point(187, 210)
        Me.PESINAT_YUZDESI_TXT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.PESINAT_YUZDESI_TXT.Name = "PESINAT_YUZDESI_TXT"
        Me.PESINAT_YUZDESI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.PESINAT_YUZDESI_TXT.Properties.Appearance.Options.UseFont = True
        Me.PESINAT_YUZDESI_TXT.Properties.Mask.BeepOnError = True
        Me.PESINAT_YUZDESI_TXT.Properties.Mask.EditMask = "d"
        Me.PESINAT_YUZDESI_TXT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.PESINAT_YUZDESI_TXT.Properties.MaxLength = 2
        Me.PESINAT_YUZDESI_TXT.Size = New System.Drawing.Size(49, 26)
        Me.PESINAT_YUZDESI_TXT.TabIndex = 10
        Me.PESINAT_YUZDESI_TXT.Tag = "PESINAT_YUZDESI"
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Right
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = Global.P_POS.My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(326, 240)
        Me.OK.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(205, 57)
        Me.OK.TabIndex = 12
        Me.OK.UseVisualStyleBackColor = False
        '
        'kapatKlayvePanel
        '
        Me.kapatKlayvePanel.ColumnCount = 3
        Me.TAKSIT_PANEL.SetColumnSpan(Me.kapatKlayvePanel, 2)
        Me.kapatKlayvePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.kapatKlayvePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.kapatKlayvePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.kapatKlayvePanel.Controls.Add(Me.TAKSIT_BILGILERI, 0, 0)
        Me.kapatKlayvePanel.Controls.Add(Me.VAZGEC, 2, 0)
        Me.kapatKlayvePanel.Controls.Add(Me.klvyy, 1, 0)
        Me.kapatKlayvePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kapatKlayvePanel.Location = New System.Drawing.Point(0, 0)
        Me.kapatKlayvePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.kapatKlayvePanel.Name = "kapatKlayvePanel"
        Me.kapatKlayvePanel.RowCount = 1
        Me.kapatKlayvePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.kapatKlayvePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.kapatKlayvePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.kapatKlayvePanel.Size = New System.Drawing.Size(531, 60)
        Me.kapatKlayvePanel.TabIndex = 13
        '
        'TAKSIT_BILGILERI
        '
        Me.TAKSIT_BILGILERI.BackColor = System.Drawing.Color.White
        Me.TAKSIT_BILGILERI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAKSIT_BILGILERI.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSIT_BILGILERI.ForeColor = System.Drawing.Color.Crimson
        Me.TAKSIT_BILGILERI.Location = New System.Drawing.Point(0, 0)
        Me.TAKSIT_BILGILERI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TAKSIT_BILGILERI.Name = "TAKSIT_BILGILERI"
        Me.TAKSIT_BILGILERI.Size = New System.Drawing.Size(351, 59)
        Me.TAKSIT_BILGILERI.TabIndex = 0
        Me.TAKSIT_BILGILERI.Text = "taksit bilgileri"
        Me.TAKSIT_BILGILERI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.VAZGEC.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(444, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(3, 0, 2, 0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(85, 60)
        Me.VAZGEC.TabIndex = 11
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'klvyy
        '
        Me.klvyy.BackColor = System.Drawing.Color.White
        Me.klvyy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klvyy.FlatAppearance.BorderSize = 0
        Me.klvyy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klvyy.Image = Global.P_POS.My.Resources.Resources.keyboard
        Me.klvyy.Location = New System.Drawing.Point(351, 0)
        Me.klvyy.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.klvyy.Name = "klvyy"
        Me.klvyy.Size = New System.Drawing.Size(90, 59)
        Me.klvyy.TabIndex = 12
        Me.klvyy.UseVisualStyleBackColor = False
        '
        'AKSITLI_SATIS_CARISI_CHECK
        '
        Me.AKSITLI_SATIS_CARISI_CHECK.Dock = System.Windows.Forms.DockStyle.Left
        Me.AKSITLI_SATIS_CARISI_CHECK.Location = New System.Drawing.Point(186, 60)
        Me.AKSITLI_SATIS_CARISI_CHECK.Margin = New System.Windows.Forms.Padding(0)
        Me.AKSITLI_SATIS_CARISI_CHECK.Name = "AKSITLI_SATIS_CARISI_CHECK"
        Me.AKSITLI_SATIS_CARISI_CHECK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.AKSITLI_SATIS_CARISI_CHECK.Properties.Appearance.Options.UseFont = True
        Me.AKSITLI_SATIS_CARISI_CHECK.Properties.Caption = ""
        Me.AKSITLI_SATIS_CARISI_CHECK.Size = New System.Drawing.Size(121, 30)
        Me.AKSITLI_SATIS_CARISI_CHECK.TabIndex = 0
        Me.AKSITLI_SATIS_CARISI_CHECK.Tag = "TAKSITLI_SATIS_CARISI"
        '
        'TAKSITLI_SATIS_CARISI
        '
        Me.TAKSITLI_SATIS_CARISI.AutoSize = True
        Me.TAKSITLI_SATIS_CARISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAKSITLI_SATIS_CARISI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TAKSITLI_SATIS_CARISI.Location = New System.Drawing.Point(3, 60)
        Me.TAKSITLI_SATIS_CARISI.Name = "TAKSITLI_SATIS_CARISI"
        Me.TAKSITLI_SATIS_CARISI.Size = New System.Drawing.Size(180, 30)
        Me.TAKSITLI_SATIS_CARISI.TabIndex = 14
        Me.TAKSITLI_SATIS_CARISI.Text = "TAKSITLI_SATIS_CARISI"
        Me.TAKSITLI_SATIS_CARISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TaksitBilgileri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(531, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.TAKSIT_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TaksitBilgileri"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TAKSIT_PANEL.ResumeLayout(False)
        Me.TAKSIT_PANEL.PerformLayout()
        CType(Me.TAKSIT_GUNU_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAKSIT_KESIM_GUNU_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAKSIT_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX_TAKSIT_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PESINAT_YUZDESI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.kapatKlayvePanel.ResumeLayout(False)
        CType(Me.AKSITLI_SATIS_CARISI_CHECK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TAKSIT_PANEL As MyTableLayoutPanel
    Friend WithEvents AKSITLI_SATIS_CARISI_CHECK As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TAKSIT_GUNU As Label
    Friend WithEvents TAKSIT_KESIM_GUNU As Label
    Friend WithEvents TAKSIT_SAYISI As Label
    Friend WithEvents TAKSIT_GUNU_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAKSIT_KESIM_GUNU_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAKSIT_SAYISI_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MAX_TAKSIT_SAYISI As Label
    Friend WithEvents PESINAT_YUZDESI As Label
    Friend WithEvents MAX_TAKSIT_SAYISI_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PESINAT_YUZDESI_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents VAZGEC As Button
    Friend WithEvents OK As Button
    Friend WithEvents kapatKlayvePanel As MyTableLayoutPanel
    Friend WithEvents klvyy As Button
    Friend WithEvents TAKSIT_BILGILERI As MyBaslik
    Friend WithEvents TAKSITLI_SATIS_CARISI As Label
End Class
