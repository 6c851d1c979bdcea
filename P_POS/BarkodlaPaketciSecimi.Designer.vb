<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarkodlaPaketciSecimi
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
        Me.BARKOD_OKUTUNUZ = New P_POS.MyBaslik()
        Me.Barkod = New System.Windows.Forms.TextBox()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.SEC = New System.Windows.Forms.Button()
        Me.secilenlerPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.anapanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 56.0!))
        Me.anapanel.Controls.Add(Me.BARKOD_OKUTUNUZ, 0, 0)
        Me.anapanel.Controls.Add(Me.Barkod, 0, 1)
        Me.anapanel.Controls.Add(Me.KAPAT, 1, 0)
        Me.anapanel.Controls.Add(Me.SEC, 1, 3)
        Me.anapanel.Controls.Add(Me.secilenlerPanel, 0, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anapanel.Size = New System.Drawing.Size(384, 499)
        Me.anapanel.TabIndex = 6
        '
        'BARKOD_OKUTUNUZ
        '
        Me.BARKOD_OKUTUNUZ.BackColor = System.Drawing.Color.White
        Me.BARKOD_OKUTUNUZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BARKOD_OKUTUNUZ.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BARKOD_OKUTUNUZ.ForeColor = System.Drawing.Color.Crimson
        Me.BARKOD_OKUTUNUZ.Location = New System.Drawing.Point(0, 0)
        Me.BARKOD_OKUTUNUZ.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.BARKOD_OKUTUNUZ.Name = "BARKOD_OKUTUNUZ"
        Me.BARKOD_OKUTUNUZ.Size = New System.Drawing.Size(328, 54)
        Me.BARKOD_OKUTUNUZ.TabIndex = 21
        Me.BARKOD_OKUTUNUZ.Text = "Barkodu okutunuz .."
        Me.BARKOD_OKUTUNUZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Barkod
        '
        Me.anapanel.SetColumnSpan(Me.Barkod, 2)
        Me.Barkod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Barkod.Font = New System.Drawing.Font("Segoe UI Semibold", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Barkod.Location = New System.Drawing.Point(3, 62)
        Me.Barkod.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.Barkod.Name = "Barkod"
        Me.Barkod.Size = New System.Drawing.Size(378, 46)
        Me.Barkod.TabIndex = 0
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
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(329, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(54, 54)
        Me.KAPAT.TabIndex = 19
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'SEC
        '
        Me.SEC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.SEC.FlatAppearance.BorderSize = 0
        Me.SEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SEC.ForeColor = System.Drawing.Color.White
        Me.SEC.Image = My.Resources.Resources.ok
        Me.SEC.Location = New System.Drawing.Point(328, 440)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(55, 58)
        Me.SEC.TabIndex = 22
        Me.SEC.TabStop = False
        Me.SEC.UseVisualStyleBackColor = False
        '
        'secilenlerPanel
        '
        Me.secilenlerPanel.AutoScroll = True
        Me.anapanel.SetColumnSpan(Me.secilenlerPanel, 2)
        Me.secilenlerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secilenlerPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.secilenlerPanel.Location = New System.Drawing.Point(3, 118)
        Me.secilenlerPanel.Name = "secilenlerPanel"
        Me.secilenlerPanel.Size = New System.Drawing.Size(378, 318)
        Me.secilenlerPanel.TabIndex = 23
        Me.secilenlerPanel.WrapContents = False
        '
        'BarkodlaPaketciSecimi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(384, 499)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BarkodlaPaketciSecimi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BarkodlaPaketciSecimi"
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Barkod As TextBox
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents KAPAT As Button
    Friend WithEvents BARKOD_OKUTUNUZ As MyBaslik
    Friend WithEvents SEC As Button
    Friend WithEvents secilenlerPanel As FlowLayoutPanel
End Class
