<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PastaFormu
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
        Me.panelAna = New P_POS.MyTableLayoutPanel()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.EK_OZELLIK = New P_POS.MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.UYGULAA = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ResimSec = New System.Windows.Forms.Button()
        Me.GRD = New DevExpress.XtraVerticalGrid.VGridControl()
        Me.panelAna.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelAna
        '
        Me.panelAna.ColumnCount = 1
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelAna.Controls.Add(Me.baslikPanel, 0, 0)
        Me.panelAna.Controls.Add(Me.GRD, 0, 1)
        Me.panelAna.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAna.Location = New System.Drawing.Point(0, 0)
        Me.panelAna.Name = "panelAna"
        Me.panelAna.RowCount = 2
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.Size = New System.Drawing.Size(744, 744)
        Me.panelAna.TabIndex = 1
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 5
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.baslikPanel.Controls.Add(Me.EK_OZELLIK, 0, 0)
        Me.baslikPanel.Controls.Add(Me.KAPAT, 4, 0)
        Me.baslikPanel.Controls.Add(Me.UYGULAA, 3, 0)
        Me.baslikPanel.Controls.Add(Me.Button1, 2, 0)
        Me.baslikPanel.Controls.Add(Me.ResimSec, 1, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(744, 55)
        Me.baslikPanel.TabIndex = 8
        '
        'EK_OZELLIK
        '
        Me.EK_OZELLIK.Name = "EK_OZELLIK"
        Me.EK_OZELLIK.Text = "Ek ozellik"
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(659, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(5, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(84, 54)
        Me.KAPAT.TabIndex = 19
        Me.KAPAT.TabStop = False
        Me.KAPAT.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'UYGULAA
        '
        Me.UYGULAA.AutoSize = True
        Me.UYGULAA.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.UYGULAA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UYGULAA.FlatAppearance.BorderSize = 0
        Me.UYGULAA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UYGULAA.Image = My.Resources.Resources.ok
        Me.UYGULAA.Location = New System.Drawing.Point(564, 0)
        Me.UYGULAA.Margin = New System.Windows.Forms.Padding(0)
        Me.UYGULAA.Name = "UYGULAA"
        Me.UYGULAA.Size = New System.Drawing.Size(90, 55)
        Me.UYGULAA.TabIndex = 20
        Me.UYGULAA.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.BackColor = System.Drawing.Color.Crimson
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = My.Resources.Resources.delete_24
        Me.Button1.Location = New System.Drawing.Point(474, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 55)
        Me.Button1.TabIndex = 21
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ResimSec
        '
        Me.ResimSec.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ResimSec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResimSec.FlatAppearance.BorderSize = 0
        Me.ResimSec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ResimSec.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ResimSec.ForeColor = System.Drawing.Color.White
        Me.ResimSec.Location = New System.Drawing.Point(384, 0)
        Me.ResimSec.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.ResimSec.Name = "ResimSec"
        Me.ResimSec.Size = New System.Drawing.Size(89, 55)
        Me.ResimSec.TabIndex = 22
        Me.ResimSec.Text = "Resim Sec"
        Me.ResimSec.UseVisualStyleBackColor = False
        '
        'GRD
        '
        Me.GRD.Appearance.FixedLine.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRD.Appearance.FixedLine.Options.UseFont = True
        Me.GRD.Appearance.HorzLine.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRD.Appearance.HorzLine.Options.UseFont = True
        Me.GRD.Appearance.VertLine.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GRD.Appearance.VertLine.Options.UseFont = True
        Me.GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD.Font = New System.Drawing.Font("Segoe UI Semibold", 10.25!, System.Drawing.FontStyle.Bold)
        Me.GRD.Location = New System.Drawing.Point(0, 58)
        Me.GRD.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.GRD.Name = "GRD"
        Me.GRD.OptionsBehavior.AutoFocusNewRecord = True
        Me.GRD.OptionsView.MaxRowAutoHeight = 35
        Me.GRD.OptionsView.MinRowAutoHeight = 35
        Me.GRD.Size = New System.Drawing.Size(744, 686)
        Me.GRD.TabIndex = 0
        '
        'PastaFormu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(744, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelAna)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "PastaFormu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panelAna.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.baslikPanel.PerformLayout()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GRD As DevExpress.XtraVerticalGrid.VGridControl
    Friend WithEvents panelAna As MyTableLayoutPanel
    Friend WithEvents baslikPanel As MyTableLayoutPanel
    Friend WithEvents EK_OZELLIK As Label
    Friend WithEvents KAPAT As Button
    Friend WithEvents UYGULAA As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents ResimSec As Button
End Class
