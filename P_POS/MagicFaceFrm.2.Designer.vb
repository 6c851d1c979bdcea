<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MagicFaceFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MagicFaceFrm))
        Me.AX = New AxRealSvrOcxTcpLib.AxRealSvrOcxTcp()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.DURUMMM = New System.Windows.Forms.Label()
        Me.YUZ_PARMAK_KART = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.LISTEDEN_SEC = New System.Windows.Forms.Button()
        Me.VARSAYILAN_CARI_DEVAM = New System.Windows.Forms.Button()
        CType(Me.AX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AX
        '
        Me.AX.Enabled = True
        Me.AX.Location = New System.Drawing.Point(0, 0)
        Me.AX.Name = "AX"
        Me.AX.OcxState = CType(resources.GetObject("AX.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AX.Size = New System.Drawing.Size(32, 32)
        Me.AX.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DURUMMM, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.YUZ_PARMAK_KART, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LISTEDEN_SEC, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.VARSAYILAN_CARI_DEVAM, 2, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(580, 186)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'DURUMMM
        '
        Me.DURUMMM.AutoSize = True
        Me.DURUMMM.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.DURUMMM, 3)
        Me.DURUMMM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DURUMMM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DURUMMM.Location = New System.Drawing.Point(3, 100)
        Me.DURUMMM.Name = "DURUMMM"
        Me.DURUMMM.Size = New System.Drawing.Size(574, 20)
        Me.DURUMMM.TabIndex = 0
        Me.DURUMMM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'YUZ_PARMAK_KART
        '
        Me.YUZ_PARMAK_KART.AutoSize = True
        Me.YUZ_PARMAK_KART.BackColor = System.Drawing.Color.Crimson
        Me.TableLayoutPanel1.SetColumnSpan(Me.YUZ_PARMAK_KART, 3)
        Me.YUZ_PARMAK_KART.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YUZ_PARMAK_KART.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YUZ_PARMAK_KART.ForeColor = System.Drawing.Color.White
        Me.YUZ_PARMAK_KART.Location = New System.Drawing.Point(0, 0)
        Me.YUZ_PARMAK_KART.Margin = New System.Windows.Forms.Padding(0)
        Me.YUZ_PARMAK_KART.Name = "YUZ_PARMAK_KART"
        Me.YUZ_PARMAK_KART.Size = New System.Drawing.Size(580, 100)
        Me.YUZ_PARMAK_KART.TabIndex = 1
        Me.YUZ_PARMAK_KART.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.Enabled = False
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(1, 121)
        Me.OK.Margin = New System.Windows.Forms.Padding(1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(114, 64)
        Me.OK.TabIndex = 2
        Me.OK.UseVisualStyleBackColor = False
        '
        'LISTEDEN_SEC
        '
        Me.LISTEDEN_SEC.BackColor = System.Drawing.Color.Crimson
        Me.LISTEDEN_SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LISTEDEN_SEC.FlatAppearance.BorderSize = 0
        Me.LISTEDEN_SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LISTEDEN_SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LISTEDEN_SEC.ForeColor = System.Drawing.Color.White
        Me.LISTEDEN_SEC.Location = New System.Drawing.Point(116, 121)
        Me.LISTEDEN_SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.LISTEDEN_SEC.Name = "LISTEDEN_SEC"
        Me.LISTEDEN_SEC.Size = New System.Drawing.Size(231, 64)
        Me.LISTEDEN_SEC.TabIndex = 3
        Me.LISTEDEN_SEC.Text = "LİSTEDEN SEÇ"
        Me.LISTEDEN_SEC.UseVisualStyleBackColor = False
        '
        'VARSAYILAN_CARI_DEVAM
        '
        Me.VARSAYILAN_CARI_DEVAM.BackColor = System.Drawing.Color.CornflowerBlue
        Me.VARSAYILAN_CARI_DEVAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VARSAYILAN_CARI_DEVAM.FlatAppearance.BorderSize = 0
        Me.VARSAYILAN_CARI_DEVAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VARSAYILAN_CARI_DEVAM.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VARSAYILAN_CARI_DEVAM.ForeColor = System.Drawing.Color.White
        Me.VARSAYILAN_CARI_DEVAM.Location = New System.Drawing.Point(348, 121)
        Me.VARSAYILAN_CARI_DEVAM.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VARSAYILAN_CARI_DEVAM.Name = "VARSAYILAN_CARI_DEVAM"
        Me.VARSAYILAN_CARI_DEVAM.Size = New System.Drawing.Size(231, 64)
        Me.VARSAYILAN_CARI_DEVAM.TabIndex = 4
        Me.VARSAYILAN_CARI_DEVAM.Text = "LİSTEDEN SEÇ"
        Me.VARSAYILAN_CARI_DEVAM.UseVisualStyleBackColor = False
        '
        'MagicFaceFrm
        '
        Me.BackColor = System.Drawing.Color.White
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 186)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.AX)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MagicFaceFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.AX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
