<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndirimFrm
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
        Me.INDIRIM = New P_POS.MyBaslik()
        Me.MATRAH_LBL = New System.Windows.Forms.Label()
        Me.tutar = New DevExpress.XtraEditors.TextEdit()
        Me.indirimAlamlar = New System.Windows.Forms.CheckBox()
        Me.ALINAN_TUTAR = New DevExpress.XtraEditors.TextEdit()
        Me.TAMAM = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.tutar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ALINAN_TUTAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.INDIRIM, 0, 0)
        Me.anapanel.Controls.Add(Me.MATRAH_LBL, 0, 1)
        Me.anapanel.Controls.Add(Me.tutar, 0, 2)
        Me.anapanel.Controls.Add(Me.indirimAlamlar, 0, 3)
        Me.anapanel.Controls.Add(Me.ALINAN_TUTAR, 0, 4)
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
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(400, 320)
        Me.anapanel.TabIndex = 0
        '
        'INDIRIM
        '
        Me.anapanel.SetColumnSpan(Me.INDIRIM, 2)
        Me.INDIRIM.BackColor = System.Drawing.Color.White
        Me.INDIRIM.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.INDIRIM.ForeColor = System.Drawing.Color.Crimson
        Me.INDIRIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.INDIRIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.INDIRIM.Margin = New System.Windows.Forms.Padding(1)
        Me.INDIRIM.Name = "INDIRIM"
        Me.INDIRIM.Text = "INDIRIM"
        Me.INDIRIM.TabIndex = 1
        '
        'MATRAH_LBL
        '
        Me.anapanel.SetColumnSpan(Me.MATRAH_LBL, 2)
        Me.MATRAH_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MATRAH_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MATRAH_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MATRAH_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.MATRAH_LBL.Name = "MATRAH_LBL"
        Me.MATRAH_LBL.TabIndex = 2
        '
        'tutar
        '
        Me.anapanel.SetColumnSpan(Me.tutar, 2)
        Me.tutar.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.tutar.Properties.Appearance.Options.UseFont = True
        Me.tutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tutar.Margin = New System.Windows.Forms.Padding(1)
        Me.tutar.Name = "tutar"
        Me.tutar.ToolTipTitle = "MASK_SATIR"
        Me.tutar.TabIndex = 3
        '
        'indirimAlamlar
        '
        Me.anapanel.SetColumnSpan(Me.indirimAlamlar, 2)
        Me.indirimAlamlar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.indirimAlamlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.indirimAlamlar.Margin = New System.Windows.Forms.Padding(1)
        Me.indirimAlamlar.Name = "indirimAlamlar"
        Me.indirimAlamlar.Text = "INDIRIM ALANLAR"
        Me.indirimAlamlar.Visible = False
        Me.indirimAlamlar.TabIndex = 4
        '
        'ALINAN_TUTAR
        '
        Me.anapanel.SetColumnSpan(Me.ALINAN_TUTAR, 2)
        Me.ALINAN_TUTAR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ALINAN_TUTAR.Properties.Appearance.Options.UseFont = True
        Me.ALINAN_TUTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ALINAN_TUTAR.Margin = New System.Windows.Forms.Padding(1)
        Me.ALINAN_TUTAR.Name = "ALINAN_TUTAR"
        Me.ALINAN_TUTAR.ToolTipTitle = "MASK_SATIR"
        Me.ALINAN_TUTAR.TabIndex = 5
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
        Me.TAMAM.TabIndex = 6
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
        Me.IPTAL.TabIndex = 7
        '
        'IndirimFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 320)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "IndirimFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IndirimFrm"
        Me.anapanel.ResumeLayout(False)
        CType(Me.tutar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ALINAN_TUTAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents INDIRIM As P_POS.MyBaslik
    Friend WithEvents MATRAH_LBL As System.Windows.Forms.Label
    Friend WithEvents tutar As DevExpress.XtraEditors.TextEdit
    Friend WithEvents indirimAlamlar As System.Windows.Forms.CheckBox
    Friend WithEvents ALINAN_TUTAR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
