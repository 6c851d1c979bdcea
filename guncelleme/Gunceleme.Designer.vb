<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gunceleme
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Gunceleme))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.erp12 = New DevExpress.XtraEditors.SimpleButton()
        Me.connectString = New System.Windows.Forms.Label()
        Me.GNC_POS = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.GNCOLD = New DevExpress.XtraEditors.SimpleButton()
        Me.GNC = New DevExpress.XtraEditors.SimpleButton()
        Me.AZURE = New DevExpress.XtraEditors.CheckEdit()
        Me.PB = New System.Windows.Forms.ProgressBar()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.DATA = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.tumu = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.AZURE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.DATA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 290.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.erp12, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.connectString, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GNC_POS, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PB, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(854, 537)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'erp12
        '
        Me.erp12.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.erp12.Appearance.Options.UseFont = True
        Me.erp12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.erp12.Location = New System.Drawing.Point(10, 509)
        Me.erp12.Margin = New System.Windows.Forms.Padding(10, 2, 10, 2)
        Me.erp12.Name = "erp12"
        Me.erp12.Size = New System.Drawing.Size(270, 26)
        Me.erp12.TabIndex = 2
        Me.erp12.Text = "12"
        '
        'connectString
        '
        Me.connectString.AutoSize = True
        Me.connectString.Dock = System.Windows.Forms.DockStyle.Fill
        Me.connectString.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.connectString.Location = New System.Drawing.Point(4, 0)
        Me.connectString.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.connectString.Name = "connectString"
        Me.connectString.Size = New System.Drawing.Size(282, 25)
        Me.connectString.TabIndex = 1
        Me.connectString.Text = "ConnectString"
        Me.connectString.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GNC_POS
        '
        Me.GNC_POS.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GNC_POS.Appearance.Options.UseFont = True
        Me.GNC_POS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GNC_POS.Location = New System.Drawing.Point(10, 479)
        Me.GNC_POS.Margin = New System.Windows.Forms.Padding(10, 2, 10, 2)
        Me.GNC_POS.Name = "GNC_POS"
        Me.GNC_POS.Size = New System.Drawing.Size(270, 26)
        Me.GNC_POS.TabIndex = 1
        Me.GNC_POS.Text = "P_POS"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 214.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 215.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GNCOLD, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GNC, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AZURE, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(294, 54)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(556, 61)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'GNCOLD
        '
        Me.GNCOLD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GNCOLD.Appearance.Options.UseFont = True
        Me.GNCOLD.Dock = System.Windows.Forms.DockStyle.Left
        Me.GNCOLD.Enabled = False
        Me.GNCOLD.Location = New System.Drawing.Point(4, 4)
        Me.GNCOLD.Margin = New System.Windows.Forms.Padding(4)
        Me.GNCOLD.Name = "GNCOLD"
        Me.GNCOLD.Size = New System.Drawing.Size(200, 53)
        Me.GNCOLD.TabIndex = 1
        Me.GNCOLD.Text = "Update (OLD)"
        Me.GNCOLD.Visible = False
        '
        'GNC
        '
        Me.GNC.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GNC.Appearance.Options.UseFont = True
        Me.GNC.Dock = System.Windows.Forms.DockStyle.Right
        Me.GNC.Enabled = False
        Me.GNC.Location = New System.Drawing.Point(433, 4)
        Me.GNC.Margin = New System.Windows.Forms.Padding(4)
        Me.GNC.Name = "GNC"
        Me.GNC.Size = New System.Drawing.Size(119, 53)
        Me.GNC.TabIndex = 0
        Me.GNC.Text = "Update (NEW)"
        '
        'AZURE
        '
        Me.AZURE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AZURE.Location = New System.Drawing.Point(217, 3)
        Me.AZURE.Name = "AZURE"
        Me.AZURE.Properties.Caption = "AZURE"
        Me.AZURE.Size = New System.Drawing.Size(209, 55)
        Me.AZURE.TabIndex = 2
        Me.AZURE.Visible = False
        '
        'PB
        '
        Me.PB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB.Location = New System.Drawing.Point(294, 29)
        Me.PB.Margin = New System.Windows.Forms.Padding(4)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(556, 17)
        Me.PB.TabIndex = 3
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.DATA, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.tumu, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(290, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(431, 25)
        Me.TableLayoutPanel3.TabIndex = 4
        '
        'DATA
        '
        Me.DATA.Location = New System.Drawing.Point(4, 4)
        Me.DATA.Margin = New System.Windows.Forms.Padding(4)
        Me.DATA.Name = "DATA"
        Me.DATA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DATA.Properties.Appearance.Options.UseFont = True
        Me.DATA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DATA.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.DATA.Size = New System.Drawing.Size(201, 20)
        Me.DATA.TabIndex = 0
        '
        'tumu
        '
        Me.tumu.AutoSize = True
        Me.tumu.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.tumu.Location = New System.Drawing.Point(218, 3)
        Me.tumu.Name = "tumu"
        Me.tumu.Size = New System.Drawing.Size(40, 19)
        Me.tumu.TabIndex = 1
        Me.tumu.Text = "all"
        Me.tumu.UseVisualStyleBackColor = True
        '
        'Gunceleme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(854, 537)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Gunceleme"
        Me.Text = "12 Update"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.AZURE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.DATA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents DATA As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents connectString As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents GNC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PB As ProgressBar
    Friend WithEvents GNC_POS As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents erp12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents tumu As CheckBox
    Friend WithEvents GNCOLD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AZURE As DevExpress.XtraEditors.CheckEdit
End Class
