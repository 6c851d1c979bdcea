<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirlikteSatilanUrunlerFrm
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
        Me.BIRLIKTE_SATILANLAR = New P_POS.MyBaslik()
        Me.URUNLER = New System.Windows.Forms.CheckedListBox()
        Me.ETKET_AD = New System.Windows.Forms.TextBox()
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
        Me.anapanel.Controls.Add(Me.BIRLIKTE_SATILANLAR, 0, 0)
        Me.anapanel.Controls.Add(Me.URUNLER, 0, 1)
        Me.anapanel.Controls.Add(Me.ETKET_AD, 0, 2)
        Me.anapanel.Controls.Add(Me.TAMAM, 0, 3)
        Me.anapanel.Controls.Add(Me.IPTAL, 1, 3)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.Size = New System.Drawing.Size(500, 480)
        Me.anapanel.TabIndex = 0
        '
        'BIRLIKTE_SATILANLAR
        '
        Me.anapanel.SetColumnSpan(Me.BIRLIKTE_SATILANLAR, 2)
        Me.BIRLIKTE_SATILANLAR.BackColor = System.Drawing.Color.White
        Me.BIRLIKTE_SATILANLAR.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.BIRLIKTE_SATILANLAR.ForeColor = System.Drawing.Color.Crimson
        Me.BIRLIKTE_SATILANLAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BIRLIKTE_SATILANLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BIRLIKTE_SATILANLAR.Margin = New System.Windows.Forms.Padding(1)
        Me.BIRLIKTE_SATILANLAR.Name = "BIRLIKTE_SATILANLAR"
        Me.BIRLIKTE_SATILANLAR.Text = "BIRLIKTE SATILANLAR"
        Me.BIRLIKTE_SATILANLAR.TabIndex = 1
        '
        'URUNLER
        '
        Me.anapanel.SetColumnSpan(Me.URUNLER, 2)
        Me.URUNLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUNLER.Margin = New System.Windows.Forms.Padding(1)
        Me.URUNLER.Name = "URUNLER"
        Me.URUNLER.CheckOnClick = True
        Me.URUNLER.TabIndex = 2
        '
        'ETKET_AD
        '
        Me.anapanel.SetColumnSpan(Me.ETKET_AD, 2)
        Me.ETKET_AD.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ETKET_AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ETKET_AD.Margin = New System.Windows.Forms.Padding(1)
        Me.ETKET_AD.Name = "ETKET_AD"
        Me.ETKET_AD.TabIndex = 3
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
        'BirlikteSatilanUrunlerFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 480)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "BirlikteSatilanUrunlerFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BirlikteSatilanUrunlerFrm"
        Me.anapanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents BIRLIKTE_SATILANLAR As P_POS.MyBaslik
    Friend WithEvents URUNLER As System.Windows.Forms.CheckedListBox
    Friend WithEvents ETKET_AD As System.Windows.Forms.TextBox
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
