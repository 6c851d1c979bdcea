<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class YaziciSorFrm
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
        MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(YaziciSorFrm))
        Me.ANA_PANEL = New System.Windows.Forms.TableLayoutPanel()
        Me.YazBtn = New System.Windows.Forms.Button()
        Me.DizaynMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.Kapat = New System.Windows.Forms.Button()
        Me.TOL_TIP = New System.Windows.Forms.ToolTip(Me.components)
        Me.ANA_PANEL.SuspendLayout()
        Me.DizaynMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 2
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ANA_PANEL.Controls.Add(Me.YazBtn, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.Kapat, 1, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 1
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(384, 90)
        Me.ANA_PANEL.TabIndex = 0
        '
        'YazBtn
        '
        Me.YazBtn.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.YazBtn.ContextMenuStrip = Me.DizaynMenu
        Me.YazBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YazBtn.FlatAppearance.BorderSize = 0
        Me.YazBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YazBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YazBtn.ForeColor = System.Drawing.Color.White
        Me.YazBtn.Image = CType(resources.GetObject("YazBtn.Image"), System.Drawing.Image)
        Me.YazBtn.Location = New System.Drawing.Point(0, 0)
        Me.YazBtn.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.YazBtn.Name = "YazBtn"
        Me.YazBtn.Size = New System.Drawing.Size(267, 90)
        Me.YazBtn.TabIndex = 0
        Me.YazBtn.TabStop = False
        Me.YazBtn.UseVisualStyleBackColor = False
        '
        'DizaynMenu
        '
        Me.DizaynMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DizaynMenu.Name = "ContextMenuStrip1"
        Me.DizaynMenu.Size = New System.Drawing.Size(154, 38)
        '
        'DIZAYN
        '
        Me.DIZAYN.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Size = New System.Drawing.Size(153, 34)
        Me.DIZAYN.Text = "DIZAYN"
        '
        'Kapat
        '
        Me.Kapat.BackColor = System.Drawing.Color.Crimson
        Me.Kapat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Kapat.FlatAppearance.BorderSize = 0
        Me.Kapat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Kapat.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Kapat.ForeColor = System.Drawing.Color.White
        Me.Kapat.Image = My.Resources.Resources.frmKapat
        Me.Kapat.Location = New System.Drawing.Point(268, 0)
        Me.Kapat.Margin = New System.Windows.Forms.Padding(0)
        Me.Kapat.Name = "Kapat"
        Me.Kapat.Size = New System.Drawing.Size(116, 90)
        Me.Kapat.TabIndex = 2
        Me.Kapat.TabStop = False
        Me.Kapat.UseVisualStyleBackColor = False
        '
        'YaziciSorFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 90)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "YaziciSorFrm"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "YAZICI_SOR"
        Me.ANA_PANEL.ResumeLayout(False)
        Me.DizaynMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
