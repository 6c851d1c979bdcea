<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PersonelSecimiFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PersonelSecimiFrm))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.PERSONEL = New System.Windows.Forms.Label()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.GRP = New P_POS.MyTableLayoutPanel()
        Me.anapanel.SuspendLayout()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 1
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Controls.Add(Me.PERSONEL, 0, 0)
        Me.anapanel.Controls.Add(Me.ANA_PANEL, 0, 1)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 2
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 500)
        Me.anapanel.TabIndex = 5
        '
        'PERSONEL
        '
        Me.PERSONEL.BackColor = System.Drawing.Color.White
        Me.PERSONEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PERSONEL.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.PERSONEL.ForeColor = System.Drawing.Color.Black
        Me.PERSONEL.Location = New System.Drawing.Point(0, 0)
        Me.PERSONEL.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.PERSONEL.Name = "PERSONEL"
        Me.PERSONEL.Size = New System.Drawing.Size(385, 39)
        Me.PERSONEL.TabIndex = 0
        Me.PERSONEL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.KAPAT, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.GRP, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 40)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 2
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 460)
        Me.ANA_PANEL.TabIndex = 1
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.ANA_PANEL.SetColumnSpan(Me.KAPAT, 4)
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.frmKapat
        Me.KAPAT.Location = New System.Drawing.Point(1, 410)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(383, 49)
        Me.KAPAT.TabIndex = 19
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'GRP
        '
        Me.GRP.ColumnCount = 1
        Me.GRP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GRP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.GRP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRP.Location = New System.Drawing.Point(1, 0)
        Me.GRP.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.GRP.Name = "GRP"
        Me.GRP.RowCount = 1
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 410.0!))
        Me.GRP.Size = New System.Drawing.Size(384, 410)
        Me.GRP.TabIndex = 0
        '
        'PersonelSecimiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.anapanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PersonelSecimiFrm"
        Me.Opacity = 0.98R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "garsonSec"
        Me.anapanel.ResumeLayout(False)
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PERSONEL As System.Windows.Forms.Label
    Friend WithEvents GRP As P_POS.MyTableLayoutPanel
End Class
