<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TeraziTartimFormu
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
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.TERAZI_TARTIM = New P_POS.MyBaslik()
        Me.URUN_LBL = New System.Windows.Forms.Label()
        Me.txtAgirlik = New DevExpress.XtraEditors.TextEdit()
        Me.txtKapSayisi = New DevExpress.XtraEditors.TextEdit()
        Me.txtDara = New DevExpress.XtraEditors.TextEdit()
        Me.ETIKET_YAZ = New System.Windows.Forms.CheckBox()
        Me.FIS_TUTAR_LBL = New System.Windows.Forms.Label()
        Me.TAMAM = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.txtAgirlik.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKapSayisi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDara.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.TERAZI_TARTIM, 0, 0)
        Me.anapanel.Controls.Add(Me.URUN_LBL, 0, 1)
        Me.anapanel.Controls.Add(Me.txtAgirlik, 0, 2)
        Me.anapanel.Controls.Add(Me.txtKapSayisi, 1, 2)
        Me.anapanel.Controls.Add(Me.txtDara, 0, 3)
        Me.anapanel.Controls.Add(Me.ETIKET_YAZ, 1, 3)
        Me.anapanel.Controls.Add(Me.FIS_TUTAR_LBL, 0, 4)
        Me.anapanel.Controls.Add(Me.TAMAM, 0, 5)
        Me.anapanel.Controls.Add(Me.IPTAL, 1, 5)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 6
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(420, 300)
        Me.anapanel.TabIndex = 0
        '
        'TERAZI_TARTIM
        '
        Me.anapanel.SetColumnSpan(Me.TERAZI_TARTIM, 2)
        Me.TERAZI_TARTIM.BackColor = System.Drawing.Color.White
        Me.TERAZI_TARTIM.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TERAZI_TARTIM.ForeColor = System.Drawing.Color.Crimson
        Me.TERAZI_TARTIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TERAZI_TARTIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TERAZI_TARTIM.Margin = New System.Windows.Forms.Padding(1)
        Me.TERAZI_TARTIM.Name = "TERAZI_TARTIM"
        Me.TERAZI_TARTIM.Text = "TARTIM"
        Me.TERAZI_TARTIM.TabIndex = 1
        '
        'URUN_LBL
        '
        Me.anapanel.SetColumnSpan(Me.URUN_LBL, 2)
        Me.URUN_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.URUN_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.URUN_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUN_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.URUN_LBL.Name = "URUN_LBL"
        Me.URUN_LBL.TabIndex = 2
        '
        'txtAgirlik
        '
        Me.txtAgirlik.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtAgirlik.Properties.Appearance.Options.UseFont = True
        Me.txtAgirlik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAgirlik.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAgirlik.Name = "txtAgirlik"
        Me.txtAgirlik.ToolTipTitle = "MASK_TERAZI"
        Me.txtAgirlik.TabIndex = 3
        '
        'txtKapSayisi
        '
        Me.txtKapSayisi.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtKapSayisi.Properties.Appearance.Options.UseFont = True
        Me.txtKapSayisi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKapSayisi.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKapSayisi.Name = "txtKapSayisi"
        Me.txtKapSayisi.ToolTipTitle = "MASK_INT"
        Me.txtKapSayisi.EditValue = "0"
        Me.txtKapSayisi.TabIndex = 4
        '
        'txtDara
        '
        Me.txtDara.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtDara.Properties.Appearance.Options.UseFont = True
        Me.txtDara.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDara.Margin = New System.Windows.Forms.Padding(1)
        Me.txtDara.Name = "txtDara"
        Me.txtDara.ToolTipTitle = "MASK_TERAZI"
        Me.txtDara.EditValue = "0"
        Me.txtDara.TabIndex = 5
        '
        'ETIKET_YAZ
        '
        Me.ETIKET_YAZ.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.ETIKET_YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ETIKET_YAZ.Margin = New System.Windows.Forms.Padding(1)
        Me.ETIKET_YAZ.Name = "ETIKET_YAZ"
        Me.ETIKET_YAZ.Text = "ETIKET YAZ"
        Me.ETIKET_YAZ.TabIndex = 6
        '
        'FIS_TUTAR_LBL
        '
        Me.anapanel.SetColumnSpan(Me.FIS_TUTAR_LBL, 2)
        Me.FIS_TUTAR_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.FIS_TUTAR_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FIS_TUTAR_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIS_TUTAR_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.FIS_TUTAR_LBL.Name = "FIS_TUTAR_LBL"
        Me.FIS_TUTAR_LBL.TabIndex = 7
        '
        'TAMAM
        '
        Me.TAMAM.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TAMAM.FlatAppearance.BorderSize = 0
        Me.TAMAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TAMAM.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TAMAM.ForeColor = System.Drawing.Color.White
        Me.TAMAM.UseVisualStyleBackColor = False
        Me.TAMAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAMAM.Margin = New System.Windows.Forms.Padding(1)
        Me.TAMAM.Name = "TAMAM"
        Me.TAMAM.Text = "TAMAM"
        Me.TAMAM.TabIndex = 8
        '
        'IPTAL
        '
        Me.IPTAL.BackColor = System.Drawing.Color.CornflowerBlue
        Me.IPTAL.FlatAppearance.BorderSize = 0
        Me.IPTAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.IPTAL.ForeColor = System.Drawing.Color.White
        Me.IPTAL.UseVisualStyleBackColor = False
        Me.IPTAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IPTAL.Margin = New System.Windows.Forms.Padding(1)
        Me.IPTAL.Name = "IPTAL"
        Me.IPTAL.Text = "IPTAL"
        Me.IPTAL.BackColor = System.Drawing.Color.RosyBrown
        Me.IPTAL.TabIndex = 9
        '
        'TeraziTartimFormu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 300)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "TeraziTartimFormu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TeraziTartimFormu"
        Me.anapanel.ResumeLayout(False)
        CType(Me.txtAgirlik.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKapSayisi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDara.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents TERAZI_TARTIM As P_POS.MyBaslik
    Friend WithEvents URUN_LBL As System.Windows.Forms.Label
    Friend WithEvents txtAgirlik As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtKapSayisi As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDara As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ETIKET_YAZ As System.Windows.Forms.CheckBox
    Friend WithEvents FIS_TUTAR_LBL As System.Windows.Forms.Label
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
