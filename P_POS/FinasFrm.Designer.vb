<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FinasFrm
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
        Me.ISLEM_TIPI = New P_POS.MyBaslik()
        Me.KART = New System.Windows.Forms.Label()
        Me.KartIdTxt = New DevExpress.XtraEditors.LookUpEdit()
        Me.TUTAR = New System.Windows.Forms.Label()
        Me.TUTAR_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.ACIKLAMA = New System.Windows.Forms.Label()
        Me.ACIKLAMA_TXT = New System.Windows.Forms.TextBox()
        Me.KAYDET = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.KartIdTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TUTAR_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.ISLEM_TIPI, 0, 0)
        Me.anapanel.Controls.Add(Me.KART, 0, 1)
        Me.anapanel.Controls.Add(Me.KartIdTxt, 1, 1)
        Me.anapanel.Controls.Add(Me.TUTAR, 0, 2)
        Me.anapanel.Controls.Add(Me.TUTAR_TXT, 1, 2)
        Me.anapanel.Controls.Add(Me.ACIKLAMA, 0, 3)
        Me.anapanel.Controls.Add(Me.ACIKLAMA_TXT, 1, 3)
        Me.anapanel.Controls.Add(Me.KAYDET, 0, 4)
        Me.anapanel.Controls.Add(Me.IPTAL, 1, 4)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 5
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(500, 260)
        Me.anapanel.TabIndex = 0
        '
        'ISLEM_TIPI
        '
        Me.anapanel.SetColumnSpan(Me.ISLEM_TIPI, 2)
        Me.ISLEM_TIPI.BackColor = System.Drawing.Color.White
        Me.ISLEM_TIPI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ISLEM_TIPI.ForeColor = System.Drawing.Color.Crimson
        Me.ISLEM_TIPI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ISLEM_TIPI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISLEM_TIPI.Margin = New System.Windows.Forms.Padding(1)
        Me.ISLEM_TIPI.Name = "ISLEM_TIPI"
        Me.ISLEM_TIPI.Text = "TAHSILAT"
        Me.ISLEM_TIPI.TabIndex = 1
        '
        'KART
        '
        Me.KART.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.KART.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.KART.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KART.Margin = New System.Windows.Forms.Padding(1)
        Me.KART.Name = "KART"
        Me.KART.Text = "KART"
        Me.KART.TabIndex = 2
        '
        'KartIdTxt
        '
        Me.KartIdTxt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.KartIdTxt.Properties.Appearance.Options.UseFont = True
        Me.KartIdTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KartIdTxt.Margin = New System.Windows.Forms.Padding(1)
        Me.KartIdTxt.Name = "KartIdTxt"
        Me.KartIdTxt.TabIndex = 3
        '
        'TUTAR
        '
        Me.TUTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TUTAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TUTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTAR.Margin = New System.Windows.Forms.Padding(1)
        Me.TUTAR.Name = "TUTAR"
        Me.TUTAR.Text = "TUTAR"
        Me.TUTAR.TabIndex = 4
        '
        'TUTAR_TXT
        '
        Me.TUTAR_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TUTAR_TXT.Properties.Appearance.Options.UseFont = True
        Me.TUTAR_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTAR_TXT.Margin = New System.Windows.Forms.Padding(1)
        Me.TUTAR_TXT.Name = "TUTAR_TXT"
        Me.TUTAR_TXT.ToolTipTitle = "MASK_SATIR"
        Me.TUTAR_TXT.TabIndex = 5
        '
        'ACIKLAMA
        '
        Me.ACIKLAMA.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.ACIKLAMA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ACIKLAMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ACIKLAMA.Margin = New System.Windows.Forms.Padding(1)
        Me.ACIKLAMA.Name = "ACIKLAMA"
        Me.ACIKLAMA.Text = "ACIKLAMA"
        Me.ACIKLAMA.TabIndex = 6
        '
        'ACIKLAMA_TXT
        '
        Me.ACIKLAMA_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ACIKLAMA_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ACIKLAMA_TXT.Margin = New System.Windows.Forms.Padding(1)
        Me.ACIKLAMA_TXT.Name = "ACIKLAMA_TXT"
        Me.ACIKLAMA_TXT.TabIndex = 7
        '
        'KAYDET
        '
        Me.KAYDET.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KAYDET.FlatAppearance.BorderSize = 0
        Me.KAYDET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KAYDET.ForeColor = System.Drawing.Color.White
        Me.KAYDET.UseVisualStyleBackColor = False
        Me.KAYDET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAYDET.Margin = New System.Windows.Forms.Padding(1)
        Me.KAYDET.Name = "KAYDET"
        Me.KAYDET.Text = "KAYDET"
        Me.KAYDET.TabIndex = 8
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
        'FinasFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 260)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "FinasFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FinasFrm"
        Me.anapanel.ResumeLayout(False)
        CType(Me.KartIdTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TUTAR_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents ISLEM_TIPI As P_POS.MyBaslik
    Friend WithEvents KART As System.Windows.Forms.Label
    Friend WithEvents KartIdTxt As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents TUTAR As System.Windows.Forms.Label
    Friend WithEvents TUTAR_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ACIKLAMA As System.Windows.Forms.Label
    Friend WithEvents ACIKLAMA_TXT As System.Windows.Forms.TextBox
    Friend WithEvents KAYDET As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
