<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SifreSorFrm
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
        Me.SIFRE_SOR = New P_POS.MyBaslik()
        Me.YETKI_LBL = New System.Windows.Forms.Label()
        Me.SIFRE_TXT = New System.Windows.Forms.TextBox()
        Me.TAMAM = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.SIFRE_SOR, 0, 0)
        Me.anapanel.Controls.Add(Me.YETKI_LBL, 0, 1)
        Me.anapanel.Controls.Add(Me.SIFRE_TXT, 0, 2)
        Me.anapanel.Controls.Add(Me.TAMAM, 0, 3)
        Me.anapanel.Controls.Add(Me.IPTAL, 1, 3)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(400, 200)
        Me.anapanel.TabIndex = 0
        '
        'SIFRE_SOR
        '
        Me.anapanel.SetColumnSpan(Me.SIFRE_SOR, 2)
        Me.SIFRE_SOR.BackColor = System.Drawing.Color.White
        Me.SIFRE_SOR.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SIFRE_SOR.ForeColor = System.Drawing.Color.Crimson
        Me.SIFRE_SOR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SIFRE_SOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SIFRE_SOR.Margin = New System.Windows.Forms.Padding(1)
        Me.SIFRE_SOR.Name = "SIFRE_SOR"
        Me.SIFRE_SOR.Text = "SIFRE SOR"
        Me.SIFRE_SOR.TabIndex = 1
        '
        'YETKI_LBL
        '
        Me.anapanel.SetColumnSpan(Me.YETKI_LBL, 2)
        Me.YETKI_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.YETKI_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.YETKI_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YETKI_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.YETKI_LBL.Name = "YETKI_LBL"
        Me.YETKI_LBL.TabIndex = 2
        '
        'SIFRE_TXT
        '
        Me.anapanel.SetColumnSpan(Me.SIFRE_TXT, 2)
        Me.SIFRE_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SIFRE_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SIFRE_TXT.Margin = New System.Windows.Forms.Padding(1)
        Me.SIFRE_TXT.Name = "SIFRE_TXT"
        Me.SIFRE_TXT.UseSystemPasswordChar = True
        Me.SIFRE_TXT.TabIndex = 3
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
        'SifreSorFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "SifreSorFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SifreSorFrm"
        Me.anapanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents SIFRE_SOR As P_POS.MyBaslik
    Friend WithEvents YETKI_LBL As System.Windows.Forms.Label
    Friend WithEvents SIFRE_TXT As System.Windows.Forms.TextBox
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
