<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaksitBakiyeleri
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
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.taksit = New P_POS.DXSample.MyGridControl()
        Me.taksit_gw = New P_POS.DXSample.MyGridView()
        Me.closee = New System.Windows.Forms.Label()
        Me.cariAdi = New P_POS.MyBaslik()
        Me.anaPanel.SuspendLayout()
        CType(Me.taksit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taksit_gw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 3
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.anaPanel.Controls.Add(Me.OK, 1, 0)
        Me.anaPanel.Controls.Add(Me.taksit, 0, 1)
        Me.anaPanel.Controls.Add(Me.closee, 2, 0)
        Me.anaPanel.Controls.Add(Me.cariAdi, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 2
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(794, 450)
        Me.anaPanel.TabIndex = 2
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
        Me.OK.Location = New System.Drawing.Point(615, 0)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(89, 59)
        Me.OK.TabIndex = 13
        Me.OK.UseVisualStyleBackColor = False
        '
        'taksit
        '
        Me.anaPanel.SetColumnSpan(Me.taksit, 3)
        Me.taksit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.taksit.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.taksit.Location = New System.Drawing.Point(1, 60)
        Me.taksit.MainView = Me.taksit_gw
        Me.taksit.Margin = New System.Windows.Forms.Padding(1, 0, 2, 1)
        Me.taksit.Name = "taksit"
        Me.taksit.Size = New System.Drawing.Size(791, 389)
        Me.taksit.TabIndex = 11
        Me.taksit.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.taksit_gw})
        '
        'taksit_gw
        '
        Me.taksit_gw.Appearance.Preview.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.taksit_gw.Appearance.Preview.Options.UseFont = True
        Me.taksit_gw.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.taksit_gw.Appearance.Row.Options.UseFont = True
        Me.taksit_gw.ColumnPanelRowHeight = 25
        Me.taksit_gw.GridControl = Me.taksit
        Me.taksit_gw.Name = "taksit_gw"
        Me.taksit_gw.OptionsBehavior.Editable = False
        Me.taksit_gw.OptionsSelection.MultiSelect = True
        Me.taksit_gw.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.taksit_gw.OptionsView.ShowGroupPanel = False
        Me.taksit_gw.OptionsView.ShowIndicator = False
        '
        'closee
        '
        Me.closee.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.closee.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.closee.Location = New System.Drawing.Point(705, 0)
        Me.closee.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.closee.Name = "closee"
        Me.closee.Size = New System.Drawing.Size(88, 60)
        Me.closee.TabIndex = 10
        Me.closee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cariAdi
        '
        Me.cariAdi.Name = "cariAdi"
        '
        'TaksitBakiyeleri
        '
        Me.BackColor = System.Drawing.Color.White
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 450)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TaksitBakiyeleri"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        CType(Me.taksit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taksit_gw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
