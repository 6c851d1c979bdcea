<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SmsOnayFromu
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
        Me.panelSms = New P_POS.MyTableLayoutPanel()
        Me.ONAY_KODU = New System.Windows.Forms.Label()
        Me.kod = New DevExpress.XtraEditors.TextEdit()
        Me.OK = New System.Windows.Forms.Button()
        Me.labelGonderildi = New System.Windows.Forms.Label()
        Me.SEND_SMS = New System.Windows.Forms.Button()
        Me.kapatKlayvePanel = New P_POS.MyTableLayoutPanel()
        Me.SMS_ONAY_FORMU = New P_POS.MyBaslik()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.klvyy = New System.Windows.Forms.Button()
        Me.panelSms.SuspendLayout()
        CType(Me.kod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.kapatKlayvePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelSms
        '
        Me.panelSms.ColumnCount = 3
        Me.panelSms.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 146.0!))
        Me.panelSms.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 72.72727!))
        Me.panelSms.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.27273!))
        Me.panelSms.Controls.Add(Me.ONAY_KODU, 0, 2)
        Me.panelSms.Controls.Add(Me.kod, 1, 2)
        Me.panelSms.Controls.Add(Me.kapatKlayvePanel, 0, 0)
        Me.panelSms.Controls.Add(Me.labelGonderildi, 1, 3)
        Me.panelSms.Controls.Add(Me.OK, 2, 4)
        Me.panelSms.Controls.Add(Me.SEND_SMS, 2, 2)
        Me.panelSms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelSms.Location = New System.Drawing.Point(0, 0)
        Me.panelSms.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.panelSms.Name = "panelSms"
        Me.panelSms.RowCount = 6
        Me.panelSms.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelSms.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelSms.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.panelSms.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelSms.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.panelSms.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelSms.Size = New System.Drawing.Size(531, 262)
        Me.panelSms.TabIndex = 1
        '
        'ONAY_KODU
        '
        Me.ONAY_KODU.AutoSize = True
        Me.ONAY_KODU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ONAY_KODU.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.ONAY_KODU.Location = New System.Drawing.Point(3, 120)
        Me.ONAY_KODU.Name = "ONAY_KODU"
        Me.ONAY_KODU.Size = New System.Drawing.Size(140, 30)
        Me.ONAY_KODU.TabIndex = 0
        Me.ONAY_KODU.Text = "ONAY_KODU"
        Me.ONAY_KODU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'kod
        '
        Me.kod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kod.EditValue = ""
        Me.kod.Location = New System.Drawing.Point(149, 123)
        Me.kod.Name = "kod"
        Me.kod.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.kod.Properties.Appearance.Options.UseFont = True
        Me.kod.Properties.Mask.BeepOnError = True
        Me.kod.Properties.Mask.EditMask = "d"
        Me.kod.Properties.MaxLength = 10
        Me.kod.Size = New System.Drawing.Size(274, 26)
        Me.kod.TabIndex = 4
        Me.kod.Tag = "TAKSIT_GUNU"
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
        Me.OK.Location = New System.Drawing.Point(427, 211)
        Me.OK.Margin = New System.Windows.Forms.Padding(1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(103, 48)
        Me.OK.TabIndex = 12
        Me.OK.UseVisualStyleBackColor = False
        '
        'labelGonderildi
        '
        Me.labelGonderildi.AutoSize = True
        Me.panelSms.SetColumnSpan(Me.labelGonderildi, 2)
        Me.labelGonderildi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelGonderildi.Location = New System.Drawing.Point(149, 150)
        Me.labelGonderildi.Name = "labelGonderildi"
        Me.labelGonderildi.Size = New System.Drawing.Size(379, 60)
        Me.labelGonderildi.TabIndex = 14
        Me.labelGonderildi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SEND_SMS
        '
        Me.SEND_SMS.BackColor = System.Drawing.Color.White
        Me.SEND_SMS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEND_SMS.FlatAppearance.BorderSize = 0
        Me.SEND_SMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SEND_SMS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SEND_SMS.ForeColor = System.Drawing.Color.Black
        Me.SEND_SMS.Location = New System.Drawing.Point(427, 121)
        Me.SEND_SMS.Margin = New System.Windows.Forms.Padding(1)
        Me.SEND_SMS.Name = "SEND_SMS"
        Me.SEND_SMS.Size = New System.Drawing.Size(103, 28)
        Me.SEND_SMS.TabIndex = 15
        Me.SEND_SMS.Text = "Sms yolla"
        Me.SEND_SMS.UseVisualStyleBackColor = False
        '
        'kapatKlayvePanel
        '
        Me.kapatKlayvePanel.ColumnCount = 3
        Me.panelSms.SetColumnSpan(Me.kapatKlayvePanel, 3)
        Me.kapatKlayvePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.kapatKlayvePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.kapatKlayvePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 104.0!))
        Me.kapatKlayvePanel.Controls.Add(Me.SMS_ONAY_FORMU, 0, 0)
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
        'SMS_ONAY_FORMU
        '
        Me.SMS_ONAY_FORMU.BackColor = System.Drawing.Color.White
        Me.SMS_ONAY_FORMU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SMS_ONAY_FORMU.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.SMS_ONAY_FORMU.ForeColor = System.Drawing.Color.Crimson
        Me.SMS_ONAY_FORMU.Location = New System.Drawing.Point(0, 0)
        Me.SMS_ONAY_FORMU.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.SMS_ONAY_FORMU.Name = "SMS_ONAY_FORMU"
        Me.SMS_ONAY_FORMU.Size = New System.Drawing.Size(351, 59)
        Me.SMS_ONAY_FORMU.TabIndex = 0
        Me.SMS_ONAY_FORMU.Text = "smsOnayFormu"
        Me.SMS_ONAY_FORMU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.VAZGEC.Location = New System.Drawing.Point(430, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(3, 0, 2, 0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(99, 60)
        Me.VAZGEC.TabIndex = 11
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'klvyy
        '
        Me.klvyy.BackColor = System.Drawing.Color.White
        Me.klvyy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klvyy.FlatAppearance.BorderSize = 0
        Me.klvyy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klvyy.Image = My.Resources.Resources.keyboard
        Me.klvyy.Location = New System.Drawing.Point(351, 0)
        Me.klvyy.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.klvyy.Name = "klvyy"
        Me.klvyy.Size = New System.Drawing.Size(76, 59)
        Me.klvyy.TabIndex = 12
        Me.klvyy.UseVisualStyleBackColor = False
        '
        'SmsOnayFromu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(531, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelSms)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "SmsOnayFromu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.panelSms.ResumeLayout(False)
        Me.panelSms.PerformLayout()
        CType(Me.kod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.kapatKlayvePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelSms As MyTableLayoutPanel
    Friend WithEvents ONAY_KODU As Label
    Friend WithEvents kod As DevExpress.XtraEditors.TextEdit
    Friend WithEvents VAZGEC As Button
    Friend WithEvents OK As Button
    Friend WithEvents kapatKlayvePanel As MyTableLayoutPanel
    Friend WithEvents klvyy As Button
    Friend WithEvents SMS_ONAY_FORMU As MyBaslik
    Friend WithEvents labelGonderildi As Label
    Friend WithEvents SEND_SMS As Button
End Class
