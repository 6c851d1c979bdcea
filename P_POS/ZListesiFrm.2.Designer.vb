<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZListesiFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZListesiFrm))
        Me.GRD = New P_POS.DXSample.MyGridControl()
        Me.GW = New P_POS.DXSample.MyGridView()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.CIKIS = New System.Windows.Forms.Button()
        Me.EKRANA_AL = New System.Windows.Forms.Button()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.anaPanel.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GRD
        '
        Me.GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD.Location = New System.Drawing.Point(0, 55)
        Me.GRD.MainView = Me.GW
        Me.GRD.Margin = New System.Windows.Forms.Padding(0)
        Me.GRD.Name = "GRD"
        Me.GRD.Size = New System.Drawing.Size(600, 645)
        Me.GRD.TabIndex = 6
        Me.GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GW})
        '
        'GW
        '
        Me.GW.ColumnPanelRowHeight = 30
        Me.GW.GridControl = Me.GRD
        Me.GW.Name = "GW"
        Me.GW.OptionsBehavior.Editable = False
        Me.GW.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.GW.OptionsView.ShowGroupPanel = False
        Me.GW.ViewCaptionHeight = 35
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 1
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.GRD, 0, 1)
        Me.anaPanel.Controls.Add(Me.baslikPanel, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 2
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(600, 700)
        Me.anaPanel.TabIndex = 7
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.baslikPanel.Controls.Add(Me.CIKIS, 1, 0)
        Me.baslikPanel.Controls.Add(Me.EKRANA_AL, 0, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(600, 55)
        Me.baslikPanel.TabIndex = 7
        '
        'CIKIS
        '
        Me.CIKIS.BackColor = System.Drawing.Color.White
        Me.CIKIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CIKIS.FlatAppearance.BorderSize = 0
        Me.CIKIS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CIKIS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.CIKIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CIKIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CIKIS.ForeColor = System.Drawing.Color.White
        Me.CIKIS.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.CIKIS.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CIKIS.Location = New System.Drawing.Point(540, 0)
        Me.CIKIS.Margin = New System.Windows.Forms.Padding(0)
        Me.CIKIS.Name = "CIKIS"
        Me.CIKIS.Size = New System.Drawing.Size(60, 55)
        Me.CIKIS.TabIndex = 10
        Me.CIKIS.UseVisualStyleBackColor = False
        '
        'EKRANA_AL
        '
        Me.EKRANA_AL.BackColor = System.Drawing.Color.White
        Me.EKRANA_AL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EKRANA_AL.FlatAppearance.BorderSize = 0
        Me.EKRANA_AL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.EKRANA_AL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.EKRANA_AL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EKRANA_AL.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.EKRANA_AL.ForeColor = System.Drawing.Color.Blue
        Me.EKRANA_AL.Location = New System.Drawing.Point(0, 0)
        Me.EKRANA_AL.Margin = New System.Windows.Forms.Padding(0)
        Me.EKRANA_AL.Name = "EKRANA_AL"
        Me.EKRANA_AL.Size = New System.Drawing.Size(540, 55)
        Me.EKRANA_AL.TabIndex = 11
        Me.EKRANA_AL.Text = "Z Listesi"
        Me.EKRANA_AL.UseVisualStyleBackColor = False
        '
        'ZListesiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 700)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ZListesiFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.anaPanel.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
