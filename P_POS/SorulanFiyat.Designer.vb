<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SorulanFiyat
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
        Me.BASLIK_LBL = New P_POS.MyBaslik()
        Me.ACIKLAMA_LBL = New System.Windows.Forms.Label()
        Me.girilenDeger = New DevExpress.XtraEditors.TextEdit()
        Me.TAMAM = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.Doviz = New DevExpress.XtraEditors.LookUpEdit()
        Me.anapanel.SuspendLayout()
        CType(Me.girilenDeger.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Doviz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.BASLIK_LBL, 0, 0)
        Me.anapanel.Controls.Add(Me.ACIKLAMA_LBL, 0, 1)
        Me.anapanel.Controls.Add(Me.girilenDeger, 0, 2)
        Me.anapanel.Controls.Add(Me.Doviz, 1, 2)
        Me.anapanel.Controls.Add(Me.TAMAM, 0, 3)
        Me.anapanel.Controls.Add(Me.IPTAL, 1, 3)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(400, 200)
        Me.anapanel.TabIndex = 0
        '
        'BASLIK_LBL
        '
        Me.anapanel.SetColumnSpan(Me.BASLIK_LBL, 2)
        Me.BASLIK_LBL.BackColor = System.Drawing.Color.White
        Me.BASLIK_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.BASLIK_LBL.ForeColor = System.Drawing.Color.Crimson
        Me.BASLIK_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BASLIK_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.BASLIK_LBL.Name = "FIYAT_GRISI"
        Me.BASLIK_LBL.Text = "FIYAT GIRISI"
        Me.BASLIK_LBL.TabIndex = 1
        '
        'ACIKLAMA_LBL
        '
        Me.anapanel.SetColumnSpan(Me.ACIKLAMA_LBL, 2)
        Me.ACIKLAMA_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.ACIKLAMA_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ACIKLAMA_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ACIKLAMA_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.ACIKLAMA_LBL.Name = "ACIKLAMA_LBL"
        Me.ACIKLAMA_LBL.TabIndex = 2
        '
        'girilenDeger
        '
        Me.girilenDeger.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.girilenDeger.Properties.Appearance.Options.UseFont = True
        Me.girilenDeger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.girilenDeger.Margin = New System.Windows.Forms.Padding(1)
        Me.girilenDeger.Name = "girilenDeger"
        Me.girilenDeger.ToolTipTitle = "MASK_SATIR"
        Me.girilenDeger.TabIndex = 3
        '
        'Doviz
        '
        Me.Doviz.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Doviz.Properties.Appearance.Options.UseFont = True
        Me.Doviz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Doviz.Margin = New System.Windows.Forms.Padding(1)
        Me.Doviz.Name = "Doviz"
        Me.Doviz.TabIndex = 6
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
        Me.TAMAM.TabIndex = 4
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
        Me.IPTAL.TabIndex = 5
        '
        'SorulanFiyat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "SorulanFiyat"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SorulanFiyat"
        Me.anapanel.ResumeLayout(False)
        CType(Me.girilenDeger.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Doviz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents BASLIK_LBL As P_POS.MyBaslik
    Friend WithEvents ACIKLAMA_LBL As System.Windows.Forms.Label
    Friend WithEvents girilenDeger As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
    Friend WithEvents Doviz As DevExpress.XtraEditors.LookUpEdit
End Class
