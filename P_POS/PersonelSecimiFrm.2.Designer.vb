<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PersonelSecimiFrm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PersonelSecimiFrm))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.tahsilatIcinSec = New System.Windows.Forms.CheckBox()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.personelPanel = New P_POS.MyTableLayoutPanel()
        Me.anapanel.SuspendLayout()
        Me.ANA_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anapanel.Controls.Add(Me.KAPAT, 1, 0)
        Me.anapanel.Controls.Add(Me.tahsilatIcinSec, 0, 0)
        Me.anapanel.Controls.Add(Me.ANA_PANEL, 0, 1)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 2
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 500)
        Me.anapanel.TabIndex = 5
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(326, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(58, 54)
        Me.KAPAT.TabIndex = 19
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'tahsilatIcinSec
        '
        Me.tahsilatIcinSec.AutoSize = True
        Me.tahsilatIcinSec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tahsilatIcinSec.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.tahsilatIcinSec.ForeColor = System.Drawing.Color.Crimson
        Me.tahsilatIcinSec.Location = New System.Drawing.Point(20, 2)
        Me.tahsilatIcinSec.Margin = New System.Windows.Forms.Padding(20, 2, 20, 2)
        Me.tahsilatIcinSec.Name = "tahsilatIcinSec"
        Me.tahsilatIcinSec.Size = New System.Drawing.Size(285, 51)
        Me.tahsilatIcinSec.TabIndex = 1
        Me.tahsilatIcinSec.Text = "Tahsilat icin sec"
        Me.tahsilatIcinSec.UseVisualStyleBackColor = True
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.anapanel.SetColumnSpan(Me.ANA_PANEL, 2)
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.personelPanel, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 55)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 1
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(385, 445)
        Me.ANA_PANEL.TabIndex = 1
        '
        'personelPanel
        '
        Me.personelPanel.ColumnCount = 1
        Me.personelPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.personelPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.personelPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.personelPanel.Location = New System.Drawing.Point(1, 0)
        Me.personelPanel.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.personelPanel.Name = "personelPanel"
        Me.personelPanel.RowCount = 1
        Me.personelPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.personelPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 445.0!))
        Me.personelPanel.Size = New System.Drawing.Size(384, 445)
        Me.personelPanel.TabIndex = 0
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
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "garsonSec"
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
