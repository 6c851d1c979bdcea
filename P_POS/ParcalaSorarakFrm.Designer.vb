<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParcalaSorarakFrm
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
        Me.PARCALA = New P_POS.MyBaslik()
        Me.URUN_ADIX = New System.Windows.Forms.Label()
        Me.B1 = New DevExpress.XtraEditors.TextEdit()
        Me.B2 = New DevExpress.XtraEditors.TextEdit()
        Me.TAMAM = New System.Windows.Forms.Button()
        Me.IPTAL = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.B1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.Controls.Add(Me.PARCALA, 0, 0)
        Me.anapanel.Controls.Add(Me.URUN_ADIX, 0, 1)
        Me.anapanel.Controls.Add(Me.B1, 0, 2)
        Me.anapanel.Controls.Add(Me.B2, 1, 2)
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
        'PARCALA
        '
        Me.anapanel.SetColumnSpan(Me.PARCALA, 2)
        Me.PARCALA.BackColor = System.Drawing.Color.White
        Me.PARCALA.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.PARCALA.ForeColor = System.Drawing.Color.Crimson
        Me.PARCALA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PARCALA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PARCALA.Margin = New System.Windows.Forms.Padding(1)
        Me.PARCALA.Name = "PARCALA"
        Me.PARCALA.Text = "PARCALA"
        Me.PARCALA.TabIndex = 1
        '
        'URUN_ADIX
        '
        Me.anapanel.SetColumnSpan(Me.URUN_ADIX, 2)
        Me.URUN_ADIX.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.URUN_ADIX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.URUN_ADIX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUN_ADIX.Margin = New System.Windows.Forms.Padding(1)
        Me.URUN_ADIX.Name = "URUN_ADIX"
        Me.URUN_ADIX.TabIndex = 2
        '
        'B1
        '
        Me.B1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.B1.Properties.Appearance.Options.UseFont = True
        Me.B1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B1.Margin = New System.Windows.Forms.Padding(1)
        Me.B1.Name = "B1"
        Me.B1.ToolTipTitle = "MASK_SATIR"
        Me.B1.TabIndex = 3
        '
        'B2
        '
        Me.B2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.B2.Properties.Appearance.Options.UseFont = True
        Me.B2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B2.Margin = New System.Windows.Forms.Padding(1)
        Me.B2.Name = "B2"
        Me.B2.ToolTipTitle = "MASK_SATIR"
        Me.B2.TabIndex = 4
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
        Me.TAMAM.TabIndex = 5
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
        Me.IPTAL.TabIndex = 6
        '
        'ParcalaSorarakFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "ParcalaSorarakFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ParcalaSorarakFrm"
        Me.anapanel.ResumeLayout(False)
        CType(Me.B1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As P_POS.MyTableLayoutPanel
    Friend WithEvents PARCALA As P_POS.MyBaslik
    Friend WithEvents URUN_ADIX As System.Windows.Forms.Label
    Friend WithEvents B1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents B2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAMAM As System.Windows.Forms.Button
    Friend WithEvents IPTAL As System.Windows.Forms.Button
End Class
