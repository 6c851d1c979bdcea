<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KisiSayisiFrm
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
        Me.KISI_SAYISI_GIRINIZ = New P_POS.MyBaslik()
        Me.sayi = New DevExpress.XtraEditors.TextEdit()
        Me.TAMAM = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.sayi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.KISI_SAYISI_GIRINIZ, 0, 0)
        Me.anapanel.Controls.Add(Me.sayi, 0, 1)
        Me.anapanel.Controls.Add(Me.TAMAM, 0, 2)
        Me.anapanel.Controls.Add(Me.IPTAL, 1, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(360, 160)
        Me.anapanel.TabIndex = 0
        '
        'KISI_SAYISI_GIRINIZ
        '
        Me.anapanel.SetColumnSpan(Me.KISI_SAYISI_GIRINIZ, 2)
        Me.KISI_SAYISI_GIRINIZ.BackColor = System.Drawing.Color.White
        Me.KISI_SAYISI_GIRINIZ.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.KISI_SAYISI_GIRINIZ.ForeColor = System.Drawing.Color.Crimson
        Me.KISI_SAYISI_GIRINIZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.KISI_SAYISI_GIRINIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KISI_SAYISI_GIRINIZ.Margin = New System.Windows.Forms.Padding(1)
        Me.KISI_SAYISI_GIRINIZ.Name = "KISI_SAYISI_GIRINIZ"
        Me.KISI_SAYISI_GIRINIZ.Text = "KISI SAYISI GIRINIZ"
        Me.KISI_SAYISI_GIRINIZ.TabIndex = 1
        '
        'sayi
        '
        Me.anapanel.SetColumnSpan(Me.sayi, 2)
        Me.sayi.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.sayi.Properties.Appearance.Options.UseFont = True
        Me.sayi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sayi.Margin = New System.Windows.Forms.Padding(1)
        Me.sayi.Name = "sayi"
        Me.sayi.ToolTipTitle = "MASK_INT"
        Me.sayi.TabIndex = 2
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
        Me.TAMAM.TabIndex = 3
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
        Me.IPTAL.TabIndex = 4
        '
        'KisiSayisiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 160)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "KisiSayisiFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KisiSayisiFrm"
        Me.anapanel.ResumeLayout(False)
        CType(Me.sayi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents KISI_SAYISI_GIRINIZ As P_POS.MyBaslik
    Friend WithEvents sayi As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
