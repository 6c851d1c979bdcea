<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IadeSecimiFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IadeSecimiFrm))
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.GRD = New P_POS.DXSample.MyGridControl()
        Me.GW = New P_POS.DXSample.MyGridView()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.AD = New System.Windows.Forms.Label()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.anaPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.Crimson
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = Global.P_POS.My.Resources.Resources.frmKapat
        Me.CANCEL.Location = New System.Drawing.Point(269, 425)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(115, 74)
        Me.CANCEL.TabIndex = 1
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'GRD
        '
        Me.anaPanel.SetColumnSpan(Me.GRD, 2)
        Me.GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GRD.Location = New System.Drawing.Point(0, 40)
        Me.GRD.MainView = Me.GW
        Me.GRD.Margin = New System.Windows.Forms.Padding(0)
        Me.GRD.Name = "GRD"
        Me.GRD.Size = New System.Drawing.Size(385, 385)
        Me.GRD.TabIndex = 9
        Me.GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GW})
        '
        'GW
        '
        Me.GW.Appearance.Preview.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GW.Appearance.Preview.Options.UseFont = True
        Me.GW.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GW.Appearance.Row.Options.UseFont = True
        Me.GW.ColumnPanelRowHeight = 40
        Me.GW.GridControl = Me.GRD
        Me.GW.Name = "GW"
        Me.GW.OptionsBehavior.Editable = False
        Me.GW.OptionsSelection.MultiSelect = True
        Me.GW.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GW.OptionsView.ShowGroupPanel = False
        Me.GW.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GW.OptionsView.ShowIndicator = False
        Me.GW.RowHeight = 40
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 2
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.anaPanel.Controls.Add(Me.OK, 0, 2)
        Me.anaPanel.Controls.Add(Me.CANCEL, 1, 2)
        Me.anaPanel.Controls.Add(Me.AD, 0, 0)
        Me.anaPanel.Controls.Add(Me.GRD, 0, 1)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 3
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.anaPanel.Size = New System.Drawing.Size(385, 500)
        Me.anaPanel.TabIndex = 7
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
        Me.OK.Image = Global.P_POS.My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(0, 425)
        Me.OK.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(268, 74)
        Me.OK.TabIndex = 2
        Me.OK.UseVisualStyleBackColor = False
        '
        'AD
        '
        Me.AD.BackColor = System.Drawing.Color.White
        Me.anaPanel.SetColumnSpan(Me.AD, 2)
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.AD.ForeColor = System.Drawing.Color.Black
        Me.AD.Location = New System.Drawing.Point(0, 0)
        Me.AD.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(385, 39)
        Me.AD.TabIndex = 7
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IadeSecimiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 500)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IadeSecimiFrm"
        Me.Text = "iade_Secimi"
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.anaPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
