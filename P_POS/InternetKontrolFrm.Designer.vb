<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InternetKontrolFrm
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
        Me.INTERNET_BAGLANTINIZ_YOK = New P_POS.MyBaslik()
        Me.DURUM_LBL = New System.Windows.Forms.Label()
        Me.TEKRAR_DENE = New System.Windows.Forms.Button()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.INTERNET_BAGLANTINIZ_YOK, 0, 0)
        Me.anapanel.Controls.Add(Me.DURUM_LBL, 0, 1)
        Me.anapanel.Controls.Add(Me.TEKRAR_DENE, 0, 2)
        Me.anapanel.Controls.Add(Me.KAPAT, 1, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(420, 200)
        Me.anapanel.TabIndex = 0
        '
        'INTERNET_BAGLANTINIZ_YOK
        '
        Me.anapanel.SetColumnSpan(Me.INTERNET_BAGLANTINIZ_YOK, 2)
        Me.INTERNET_BAGLANTINIZ_YOK.BackColor = System.Drawing.Color.White
        Me.INTERNET_BAGLANTINIZ_YOK.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.INTERNET_BAGLANTINIZ_YOK.ForeColor = System.Drawing.Color.Crimson
        Me.INTERNET_BAGLANTINIZ_YOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.INTERNET_BAGLANTINIZ_YOK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.INTERNET_BAGLANTINIZ_YOK.Margin = New System.Windows.Forms.Padding(1)
        Me.INTERNET_BAGLANTINIZ_YOK.Name = "INTERNET_BAGLANTINIZ_YOK"
        Me.INTERNET_BAGLANTINIZ_YOK.Text = "INTERNET BAGLANTINIZ YOK"
        Me.INTERNET_BAGLANTINIZ_YOK.TabIndex = 1
        '
        'DURUM_LBL
        '
        Me.anapanel.SetColumnSpan(Me.DURUM_LBL, 2)
        Me.DURUM_LBL.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.DURUM_LBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DURUM_LBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DURUM_LBL.Margin = New System.Windows.Forms.Padding(1)
        Me.DURUM_LBL.Name = "DURUM_LBL"
        Me.DURUM_LBL.TabIndex = 2
        '
        'TEKRAR_DENE
        '
        Me.TEKRAR_DENE.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TEKRAR_DENE.FlatAppearance.BorderSize = 0
        Me.TEKRAR_DENE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TEKRAR_DENE.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TEKRAR_DENE.ForeColor = System.Drawing.Color.White
        Me.TEKRAR_DENE.UseVisualStyleBackColor = False
        Me.TEKRAR_DENE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TEKRAR_DENE.Margin = New System.Windows.Forms.Padding(1)
        Me.TEKRAR_DENE.Name = "TEKRAR_DENE"
        Me.TEKRAR_DENE.Text = "TEKRAR DENE"
        Me.TEKRAR_DENE.TabIndex = 3
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.UseVisualStyleBackColor = False
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Text = "KAPAT"
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.TabIndex = 4
        '
        'InternetKontrolFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 200)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "InternetKontrolFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InternetKontrolFrm"
        Me.anapanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents INTERNET_BAGLANTINIZ_YOK As P_POS.MyBaslik
    Friend WithEvents DURUM_LBL As System.Windows.Forms.Label
    Friend WithEvents TEKRAR_DENE As System.Windows.Forms.Button
    Friend WithEvents KAPAT As System.Windows.Forms.Button
End Class
