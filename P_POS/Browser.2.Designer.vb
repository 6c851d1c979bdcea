<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Browser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Browser))
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.klvyy = New System.Windows.Forms.Button()
        Me.panelControls = New P_POS.MyTableLayoutPanel()
        Me.txtKullanilacakPuan = New DevExpress.XtraEditors.TextEdit()
        Me.KULLANILACAK_PUAN = New System.Windows.Forms.Label()
        Me.txtKullanilabilirPuan = New System.Windows.Forms.Label()
        Me.KULLANILABILIR_PUAN = New System.Windows.Forms.Label()
        Me.FK_TUTAR = New System.Windows.Forms.Label()
        Me.INDIRIM_ORANI = New System.Windows.Forms.Label()
        Me.TELEFON = New System.Windows.Forms.Label()
        Me.AD = New System.Windows.Forms.Label()
        Me.txtIndirimOranlari = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtTutar = New System.Windows.Forms.Label()
        Me.SOYAD = New System.Windows.Forms.Label()
        Me.txtAd = New DevExpress.XtraEditors.TextEdit()
        Me.txtSoyad = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel2 = New P_POS.MyTableLayoutPanel()
        Me.txtGsm = New DevExpress.XtraEditors.TextEdit()
        Me.btnSorgula = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGonder = New DevExpress.XtraEditors.SimpleButton()
        Me.TEKKART = New P_POS.MyBaslik()
        Me.anaPanel.SuspendLayout()
        Me.panelControls.SuspendLayout()
        CType(Me.txtKullanilacakPuan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIndirimOranlari.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoyad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.txtGsm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 3
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.anaPanel.Controls.Add(Me.VAZGEC, 2, 0)
        Me.anaPanel.Controls.Add(Me.klvyy, 1, 0)
        Me.anaPanel.Controls.Add(Me.panelControls, 0, 1)
        Me.anaPanel.Controls.Add(Me.TEKKART, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.anaPanel.RowCount = 2
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(648, 423)
        Me.anaPanel.TabIndex = 0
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
        Me.VAZGEC.Location = New System.Drawing.Point(576, 2)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(70, 49)
        Me.VAZGEC.TabIndex = 3
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'klvyy
        '
        Me.klvyy.BackColor = System.Drawing.Color.White
        Me.klvyy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klvyy.FlatAppearance.BorderSize = 0
        Me.klvyy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klvyy.Image = My.Resources.Resources.keyboard
        Me.klvyy.Location = New System.Drawing.Point(506, 2)
        Me.klvyy.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.klvyy.Name = "klvyy"
        Me.klvyy.Size = New System.Drawing.Size(70, 49)
        Me.klvyy.TabIndex = 2
        Me.klvyy.UseVisualStyleBackColor = False
        '
        'panelControls
        '
        Me.panelControls.ColumnCount = 2
        Me.anaPanel.SetColumnSpan(Me.panelControls, 3)
        Me.panelControls.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.05501!))
        Me.panelControls.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.94499!))
        Me.panelControls.Controls.Add(Me.txtKullanilacakPuan, 1, 6)
        Me.panelControls.Controls.Add(Me.KULLANILACAK_PUAN, 0, 6)
        Me.panelControls.Controls.Add(Me.txtKullanilabilirPuan, 1, 5)
        Me.panelControls.Controls.Add(Me.KULLANILABILIR_PUAN, 0, 5)
        Me.panelControls.Controls.Add(Me.FK_TUTAR, 0, 2)
        Me.panelControls.Controls.Add(Me.INDIRIM_ORANI, 0, 0)
        Me.panelControls.Controls.Add(Me.TELEFON, 0, 1)
        Me.panelControls.Controls.Add(Me.AD, 0, 3)
        Me.panelControls.Controls.Add(Me.txtIndirimOranlari, 1, 0)
        Me.panelControls.Controls.Add(Me.txtTutar, 1, 2)
        Me.panelControls.Controls.Add(Me.SOYAD, 0, 4)
        Me.panelControls.Controls.Add(Me.txtAd, 1, 3)
        Me.panelControls.Controls.Add(Me.txtSoyad, 1, 4)
        Me.panelControls.Controls.Add(Me.TableLayoutPanel2, 1, 1)
        Me.panelControls.Controls.Add(Me.btnGonder, 1, 7)
        Me.panelControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelControls.Location = New System.Drawing.Point(5, 55)
        Me.panelControls.Name = "panelControls"
        Me.panelControls.RowCount = 8
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelControls.Size = New System.Drawing.Size(638, 363)
        Me.panelControls.TabIndex = 0
        '
        'txtKullanilacakPuan
        '
        Me.txtKullanilacakPuan.Location = New System.Drawing.Point(185, 240)
        Me.txtKullanilacakPuan.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKullanilacakPuan.Name = "txtKullanilacakPuan"
        Me.txtKullanilacakPuan.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.txtKullanilacakPuan.Properties.Appearance.Options.UseFont = True
        Me.txtKullanilacakPuan.Size = New System.Drawing.Size(231, 36)
        Me.txtKullanilacakPuan.TabIndex = 12
        Me.txtKullanilacakPuan.ToolTipTitle = "MASK_ALT"
        '
        'KULLANILACAK_PUAN
        '
        Me.KULLANILACAK_PUAN.AutoSize = True
        Me.KULLANILACAK_PUAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KULLANILACAK_PUAN.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.KULLANILACAK_PUAN.Location = New System.Drawing.Point(3, 240)
        Me.KULLANILACAK_PUAN.Name = "KULLANILACAK_PUAN"
        Me.KULLANILACAK_PUAN.Size = New System.Drawing.Size(179, 40)
        Me.KULLANILACAK_PUAN.TabIndex = 6
        Me.KULLANILACAK_PUAN.Text = "kullanilacak puan"
        Me.KULLANILACAK_PUAN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKullanilabilirPuan
        '
        Me.txtKullanilabilirPuan.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtKullanilabilirPuan.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtKullanilabilirPuan.Location = New System.Drawing.Point(185, 200)
        Me.txtKullanilabilirPuan.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKullanilabilirPuan.Name = "txtKullanilabilirPuan"
        Me.txtKullanilabilirPuan.Size = New System.Drawing.Size(231, 40)
        Me.txtKullanilabilirPuan.TabIndex = 11
        Me.txtKullanilabilirPuan.Text = "0.00"
        Me.txtKullanilabilirPuan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KULLANILABILIR_PUAN
        '
        Me.KULLANILABILIR_PUAN.AutoSize = True
        Me.KULLANILABILIR_PUAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KULLANILABILIR_PUAN.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.KULLANILABILIR_PUAN.Location = New System.Drawing.Point(3, 200)
        Me.KULLANILABILIR_PUAN.Name = "KULLANILABILIR_PUAN"
        Me.KULLANILABILIR_PUAN.Size = New System.Drawing.Size(179, 40)
        Me.KULLANILABILIR_PUAN.TabIndex = 5
        Me.KULLANILABILIR_PUAN.Text = "puan kullanilabilir"
        Me.KULLANILABILIR_PUAN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_TUTAR
        '
        Me.FK_TUTAR.AutoSize = True
        Me.FK_TUTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_TUTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.FK_TUTAR.Location = New System.Drawing.Point(3, 80)
        Me.FK_TUTAR.Name = "FK_TUTAR"
        Me.FK_TUTAR.Size = New System.Drawing.Size(179, 40)
        Me.FK_TUTAR.TabIndex = 2
        Me.FK_TUTAR.Text = "tutar"
        Me.FK_TUTAR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'INDIRIM_ORANI
        '
        Me.INDIRIM_ORANI.AutoSize = True
        Me.INDIRIM_ORANI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.INDIRIM_ORANI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.INDIRIM_ORANI.Location = New System.Drawing.Point(3, 0)
        Me.INDIRIM_ORANI.Name = "INDIRIM_ORANI"
        Me.INDIRIM_ORANI.Size = New System.Drawing.Size(179, 40)
        Me.INDIRIM_ORANI.TabIndex = 0
        Me.INDIRIM_ORANI.Text = "İndirim oranı"
        Me.INDIRIM_ORANI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON
        '
        Me.TELEFON.AutoSize = True
        Me.TELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TELEFON.Location = New System.Drawing.Point(3, 40)
        Me.TELEFON.Name = "TELEFON"
        Me.TELEFON.Size = New System.Drawing.Size(179, 40)
        Me.TELEFON.TabIndex = 1
        Me.TELEFON.Text = "telefon"
        Me.TELEFON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AD
        '
        Me.AD.AutoSize = True
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.AD.Location = New System.Drawing.Point(3, 120)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(179, 40)
        Me.AD.TabIndex = 3
        Me.AD.Text = "ad"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIndirimOranlari
        '
        Me.txtIndirimOranlari.Location = New System.Drawing.Point(185, 0)
        Me.txtIndirimOranlari.Margin = New System.Windows.Forms.Padding(0)
        Me.txtIndirimOranlari.Name = "txtIndirimOranlari"
        Me.txtIndirimOranlari.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.txtIndirimOranlari.Properties.Appearance.Options.UseFont = True
        Me.txtIndirimOranlari.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtIndirimOranlari.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtIndirimOranlari.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtIndirimOranlari.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtIndirimOranlari.Size = New System.Drawing.Size(231, 36)
        Me.txtIndirimOranlari.TabIndex = 14
        Me.txtIndirimOranlari.TabStop = False
        '
        'txtTutar
        '
        Me.txtTutar.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtTutar.Location = New System.Drawing.Point(185, 80)
        Me.txtTutar.Margin = New System.Windows.Forms.Padding(0)
        Me.txtTutar.Name = "txtTutar"
        Me.txtTutar.Size = New System.Drawing.Size(231, 40)
        Me.txtTutar.TabIndex = 8
        Me.txtTutar.Text = "0.00"
        Me.txtTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SOYAD
        '
        Me.SOYAD.AutoSize = True
        Me.SOYAD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SOYAD.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SOYAD.Location = New System.Drawing.Point(3, 160)
        Me.SOYAD.Name = "SOYAD"
        Me.SOYAD.Size = New System.Drawing.Size(179, 40)
        Me.SOYAD.TabIndex = 4
        Me.SOYAD.Text = "soyad"
        Me.SOYAD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAd
        '
        Me.txtAd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAd.Location = New System.Drawing.Point(185, 120)
        Me.txtAd.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtAd.Name = "txtAd"
        Me.txtAd.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.txtAd.Properties.Appearance.Options.UseFont = True
        Me.txtAd.Size = New System.Drawing.Size(450, 36)
        Me.txtAd.TabIndex = 9
        '
        'txtSoyad
        '
        Me.txtSoyad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSoyad.Location = New System.Drawing.Point(185, 160)
        Me.txtSoyad.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtSoyad.Name = "txtSoyad"
        Me.txtSoyad.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtSoyad.Properties.Appearance.Options.UseFont = True
        Me.txtSoyad.Size = New System.Drawing.Size(450, 36)
        Me.txtSoyad.TabIndex = 10
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.02036!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.97964!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtGsm, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSorgula, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(185, 40)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(393, 40)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'txtGsm
        '
        Me.txtGsm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGsm.EditValue = ""
        Me.txtGsm.Location = New System.Drawing.Point(0, 0)
        Me.txtGsm.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGsm.Name = "txtGsm"
        Me.txtGsm.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.txtGsm.Properties.Appearance.Options.UseFont = True
        Me.txtGsm.Properties.MaxLength = 10
        Me.txtGsm.Size = New System.Drawing.Size(173, 36)
        Me.txtGsm.TabIndex = 0
        Me.txtGsm.ToolTipTitle = "MASK_INT"
        '
        'btnSorgula
        '
        Me.btnSorgula.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSorgula.Image = CType(resources.GetObject("btnSorgula.Image"), System.Drawing.Image)
        Me.btnSorgula.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSorgula.Location = New System.Drawing.Point(176, 0)
        Me.btnSorgula.Margin = New System.Windows.Forms.Padding(3, 0, 0, 4)
        Me.btnSorgula.Name = "btnSorgula"
        Me.btnSorgula.Size = New System.Drawing.Size(56, 36)
        Me.btnSorgula.TabIndex = 1
        '
        'btnGonder
        '
        Me.btnGonder.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnGonder.Appearance.Options.UseFont = True
        Me.btnGonder.Location = New System.Drawing.Point(185, 280)
        Me.btnGonder.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGonder.Name = "btnGonder"
        Me.btnGonder.Size = New System.Drawing.Size(232, 48)
        Me.btnGonder.TabIndex = 13
        Me.btnGonder.TabStop = False
        Me.btnGonder.Text = "Onayla"
        '
        'TEKKART
        '
        Me.TEKKART.Name = "TEKKART"
        Me.TEKKART.Text = "Tekkart"
        '
        'Browser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(648, 423)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Browser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.panelControls.ResumeLayout(False)
        Me.panelControls.PerformLayout()
        CType(Me.txtKullanilacakPuan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIndirimOranlari.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoyad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.txtGsm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
