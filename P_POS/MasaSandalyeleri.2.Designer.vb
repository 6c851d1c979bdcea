<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasaSandalyeleri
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
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.MASA_SANDALYE = New System.Windows.Forms.Label()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.GRP = New P_POS.MyTableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        Me.ANA_PANEL.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 1
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Controls.Add(Me.MASA_SANDALYE, 0, 0)
        Me.anapanel.Controls.Add(Me.ANA_PANEL, 0, 1)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 2
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Size = New System.Drawing.Size(800, 450)
        Me.anapanel.TabIndex = 6
        '
        'MASA_SANDALYE
        '
        Me.MASA_SANDALYE.BackColor = System.Drawing.Color.White
        Me.MASA_SANDALYE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MASA_SANDALYE.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.MASA_SANDALYE.ForeColor = System.Drawing.Color.Black
        Me.MASA_SANDALYE.Location = New System.Drawing.Point(0, 0)
        Me.MASA_SANDALYE.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MASA_SANDALYE.Name = "MASA_SANDALYE"
        Me.MASA_SANDALYE.Size = New System.Drawing.Size(800, 39)
        Me.MASA_SANDALYE.TabIndex = 0
        Me.MASA_SANDALYE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.GRP, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 40)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 2
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(800, 410)
        Me.ANA_PANEL.TabIndex = 1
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
        Me.GRP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 360.0!))
        Me.GRP.Size = New System.Drawing.Size(799, 345)
        Me.GRP.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KAPAT, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 345)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(800, 65)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.frmKapat
        Me.KAPAT.Location = New System.Drawing.Point(1, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(398, 64)
        Me.KAPAT.TabIndex = 19
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(401, 0)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(399, 64)
        Me.OK.TabIndex = 20
        Me.OK.UseVisualStyleBackColor = False
        '
        'MasaSandalyeleri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MasaSandalyeleri"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MasaSandalyeleri"
        Me.anapanel.ResumeLayout(False)
        Me.ANA_PANEL.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
