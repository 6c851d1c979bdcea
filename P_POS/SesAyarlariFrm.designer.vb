<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SesAyarlariFrm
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SesAyarlariFrm))
        Me.SAG = New System.Windows.Forms.Label()
        Me.SOL = New System.Windows.Forms.Label()
        Me.GENEL = New System.Windows.Forms.Label()
        Me.pkRight = New System.Windows.Forms.ProgressBar()
        Me.pkLeft = New System.Windows.Forms.ProgressBar()
        Me.pkMaster = New System.Windows.Forms.ProgressBar()
        Me.SES_DUZEYI = New System.Windows.Forms.Label()
        Me.tbMaster = New System.Windows.Forms.TrackBar()
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.kapattt = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.TableLayoutPanel2 = New P_POS.MyTableLayoutPanel()
        CType(Me.tbMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SAG
        '
        Me.SAG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SAG.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SAG.Location = New System.Drawing.Point(3, 76)
        Me.SAG.Name = "SAG"
        Me.SAG.Size = New System.Drawing.Size(83, 39)
        Me.SAG.TabIndex = 9
        Me.SAG.Text = "Right Peak"
        Me.SAG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SOL
        '
        Me.SOL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SOL.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SOL.Location = New System.Drawing.Point(3, 38)
        Me.SOL.Name = "SOL"
        Me.SOL.Size = New System.Drawing.Size(83, 38)
        Me.SOL.TabIndex = 10
        Me.SOL.Text = "Left Peak"
        Me.SOL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GENEL
        '
        Me.GENEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GENEL.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GENEL.Location = New System.Drawing.Point(3, 0)
        Me.GENEL.Name = "GENEL"
        Me.GENEL.Size = New System.Drawing.Size(83, 38)
        Me.GENEL.TabIndex = 11
        Me.GENEL.Text = "Master Peak"
        Me.GENEL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pkRight
        '
        Me.pkRight.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.pkRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pkRight.Location = New System.Drawing.Point(92, 86)
        Me.pkRight.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.pkRight.Name = "pkRight"
        Me.pkRight.Size = New System.Drawing.Size(287, 19)
        Me.pkRight.Step = 1
        Me.pkRight.TabIndex = 6
        '
        'pkLeft
        '
        Me.pkLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.pkLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pkLeft.Location = New System.Drawing.Point(92, 48)
        Me.pkLeft.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.pkLeft.Name = "pkLeft"
        Me.pkLeft.Size = New System.Drawing.Size(287, 18)
        Me.pkLeft.Step = 1
        Me.pkLeft.TabIndex = 7
        '
        'pkMaster
        '
        Me.pkMaster.AccessibleRole = System.Windows.Forms.AccessibleRole.Sound
        Me.pkMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pkMaster.Location = New System.Drawing.Point(92, 10)
        Me.pkMaster.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.pkMaster.Name = "pkMaster"
        Me.pkMaster.Size = New System.Drawing.Size(287, 18)
        Me.pkMaster.Step = 1
        Me.pkMaster.TabIndex = 8
        '
        'SES_DUZEYI
        '
        Me.SES_DUZEYI.Dock = System.Windows.Forms.DockStyle.Top
        Me.SES_DUZEYI.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SES_DUZEYI.Location = New System.Drawing.Point(3, 119)
        Me.SES_DUZEYI.Name = "SES_DUZEYI"
        Me.SES_DUZEYI.Size = New System.Drawing.Size(139, 16)
        Me.SES_DUZEYI.TabIndex = 5
        Me.SES_DUZEYI.Text = "Master Volume"
        Me.SES_DUZEYI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbMaster
        '
        Me.tbMaster.Dock = System.Windows.Forms.DockStyle.Right
        Me.tbMaster.LargeChange = 20
        Me.tbMaster.Location = New System.Drawing.Point(97, 3)
        Me.tbMaster.Maximum = 100
        Me.tbMaster.Name = "tbMaster"
        Me.tbMaster.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbMaster.Size = New System.Drawing.Size(45, 113)
        Me.tbMaster.SmallChange = 5
        Me.tbMaster.TabIndex = 4
        Me.tbMaster.TickFrequency = 10
        Me.tbMaster.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'timer1
        '
        Me.timer1.Interval = 150
        '
        'kapattt
        '
        Me.kapattt.FlatAppearance.BorderSize = 0
        Me.kapattt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.kapattt.Font = New System.Drawing.Font("Segoe UI Semibold", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kapattt.Image = My.Resources.Resources.kapat
        Me.kapattt.Location = New System.Drawing.Point(936, 3)
        Me.kapattt.Name = "kapattt"
        Me.kapattt.Size = New System.Drawing.Size(57, 52)
        Me.kapattt.TabIndex = 12
        Me.kapattt.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.38461!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 76.61539!))
        Me.TableLayoutPanel1.Controls.Add(Me.pkRight, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pkLeft, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GENEL, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SOL, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SAG, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pkMaster, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(148, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel2.SetRowSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(382, 115)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.61158!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 82.38842!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.tbMaster, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.SES_DUZEYI, 0, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 85)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 43.75!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 56.25!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(829, 272)
        Me.TableLayoutPanel2.TabIndex = 14
        '
        'SesAyarlariFrm
        '
        Me.BackColor = System.Drawing.Color.White
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 440)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.kapattt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SesAyarlariFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SES_AYARLARI"
        CType(Me.tbMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents SAG As Label
    Private WithEvents SOL As Label
    Private WithEvents GENEL As Label
    Private WithEvents pkRight As ProgressBar
    Private WithEvents pkLeft As ProgressBar
    Private WithEvents pkMaster As ProgressBar
    Private WithEvents SES_DUZEYI As Label
    Private WithEvents tbMaster As TrackBar
    Private WithEvents timer1 As Timer
    Friend WithEvents kapattt As Button
    Friend WithEvents TableLayoutPanel1 As MyTableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As MyTableLayoutPanel
End Class
