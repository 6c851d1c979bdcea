<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GarsonDevirFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ANA_PANEL = New MyTableLayoutPanel()
        Me.KIMIN = New System.Windows.Forms.Label()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.KIME = New System.Windows.Forms.Label()
        Me.KIMIN_TXT = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SearchLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.KIME_TXT = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SearchLookUpEdit2View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PANEL_BUTON = New MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.GARSON_DEGISIM_GRD = New DXSample.MyGridControl()
        Me.GARSON_DEGISIM_GW = New DXSample.MyGridView()
        Me.GARSON_DEVIR = New MyBaslik()
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.KIMIN_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KIME_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLookUpEdit2View, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_BUTON.SuspendLayout()
        CType(Me.GARSON_DEGISIM_GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GARSON_DEGISIM_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.ColumnCount = 3
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 680.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.ANA_PANEL.Controls.Add(Me.KIMIN, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.CANCEL, 2, 0)
        Me.ANA_PANEL.Controls.Add(Me.KIME, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.KIMIN_TXT, 1, 1)
        Me.ANA_PANEL.Controls.Add(Me.KIME_TXT, 1, 3)
        Me.ANA_PANEL.Controls.Add(Me.PANEL_BUTON, 1, 4)
        Me.ANA_PANEL.Controls.Add(Me.GARSON_DEGISIM_GRD, 1, 2)
        Me.ANA_PANEL.Controls.Add(Me.GARSON_DEVIR, 0, 0)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 5
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(860, 575)
        Me.ANA_PANEL.TabIndex = 0
        '
        'KIMIN
        '
        Me.KIMIN.AutoSize = True
        Me.KIMIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KIMIN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KIMIN.ForeColor = System.Drawing.Color.Black
        Me.KIMIN.Location = New System.Drawing.Point(3, 55)
        Me.KIMIN.Name = "KIMIN"
        Me.KIMIN.Size = New System.Drawing.Size(114, 36)
        Me.KIMIN.TabIndex = 0
        Me.KIMIN.Text = "kimin"
        Me.KIMIN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.White
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.kapat
        Me.CANCEL.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CANCEL.Location = New System.Drawing.Point(800, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(0)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(60, 55)
        Me.CANCEL.TabIndex = 3
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'KIME
        '
        Me.KIME.AutoSize = True
        Me.KIME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KIME.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KIME.ForeColor = System.Drawing.Color.Black
        Me.KIME.Location = New System.Drawing.Point(3, 465)
        Me.KIME.Name = "KIME"
        Me.KIME.Size = New System.Drawing.Size(114, 40)
        Me.KIME.TabIndex = 1
        Me.KIME.Text = "kime"
        Me.KIME.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KIMIN_TXT
        '
        Me.ANA_PANEL.SetColumnSpan(Me.KIMIN_TXT, 2)
        Me.KIMIN_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KIMIN_TXT.EditValue = ""
        Me.KIMIN_TXT.Location = New System.Drawing.Point(123, 58)
        Me.KIMIN_TXT.Name = "KIMIN_TXT"
        Me.KIMIN_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KIMIN_TXT.Properties.Appearance.Options.UseFont = True
        Me.KIMIN_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.KIMIN_TXT.Properties.NullText = ""
        Me.KIMIN_TXT.Properties.View = Me.SearchLookUpEdit1View
        Me.KIMIN_TXT.Size = New System.Drawing.Size(734, 32)
        Me.KIMIN_TXT.TabIndex = 2
        '
        'SearchLookUpEdit1View
        '
        Me.SearchLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchLookUpEdit1View.Name = "SearchLookUpEdit1View"
        Me.SearchLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'KIME_TXT
        '
        Me.ANA_PANEL.SetColumnSpan(Me.KIME_TXT, 2)
        Me.KIME_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KIME_TXT.Location = New System.Drawing.Point(123, 468)
        Me.KIME_TXT.Name = "KIME_TXT"
        Me.KIME_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KIME_TXT.Properties.Appearance.Options.UseFont = True
        Me.KIME_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.KIME_TXT.Properties.NullText = ""
        Me.KIME_TXT.Properties.View = Me.SearchLookUpEdit2View
        Me.KIME_TXT.Size = New System.Drawing.Size(734, 32)
        Me.KIME_TXT.TabIndex = 3
        '
        'SearchLookUpEdit2View
        '
        Me.SearchLookUpEdit2View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchLookUpEdit2View.Name = "SearchLookUpEdit2View"
        Me.SearchLookUpEdit2View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit2View.OptionsView.ShowGroupPanel = False
        '
        'PANEL_BUTON
        '
        Me.PANEL_BUTON.ColumnCount = 3
        Me.ANA_PANEL.SetColumnSpan(Me.PANEL_BUTON, 2)
        Me.PANEL_BUTON.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_BUTON.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.PANEL_BUTON.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.PANEL_BUTON.Controls.Add(Me.OK, 1, 0)
        Me.PANEL_BUTON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_BUTON.Location = New System.Drawing.Point(123, 508)
        Me.PANEL_BUTON.Name = "PANEL_BUTON"
        Me.PANEL_BUTON.RowCount = 1
        Me.PANEL_BUTON.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_BUTON.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.PANEL_BUTON.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.PANEL_BUTON.Size = New System.Drawing.Size(734, 64)
        Me.PANEL_BUTON.TabIndex = 5
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.PANEL_BUTON.SetColumnSpan(Me.OK, 2)
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(495, 0)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(239, 63)
        Me.OK.TabIndex = 2
        Me.OK.UseVisualStyleBackColor = False
        '
        'GARSON_DEGISIM_GRD
        '
        Me.ANA_PANEL.SetColumnSpan(Me.GARSON_DEGISIM_GRD, 2)
        Me.GARSON_DEGISIM_GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSON_DEGISIM_GRD.Location = New System.Drawing.Point(123, 94)
        Me.GARSON_DEGISIM_GRD.MainView = Me.GARSON_DEGISIM_GW
        Me.GARSON_DEGISIM_GRD.Name = "GARSON_DEGISIM_GRD"
        Me.GARSON_DEGISIM_GRD.Size = New System.Drawing.Size(734, 368)
        Me.GARSON_DEGISIM_GRD.TabIndex = 6
        Me.GARSON_DEGISIM_GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GARSON_DEGISIM_GW})
        '
        'GARSON_DEGISIM_GW
        '
        Me.GARSON_DEGISIM_GW.ColumnPanelRowHeight = 40
        Me.GARSON_DEGISIM_GW.GridControl = Me.GARSON_DEGISIM_GRD
        Me.GARSON_DEGISIM_GW.Name = "GARSON_DEGISIM_GW"
        Me.GARSON_DEGISIM_GW.OptionsBehavior.Editable = False
        Me.GARSON_DEGISIM_GW.OptionsSelection.MultiSelect = True
        Me.GARSON_DEGISIM_GW.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GARSON_DEGISIM_GW.OptionsView.ColumnAutoWidth = False
        '
        'GARSON_DEVIR
        '
        Me.GARSON_DEVIR.BackColor = System.Drawing.Color.White
        Me.ANA_PANEL.SetColumnSpan(Me.GARSON_DEVIR, 2)
        Me.GARSON_DEVIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSON_DEVIR.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.GARSON_DEVIR.ForeColor = System.Drawing.Color.Crimson
        Me.GARSON_DEVIR.Location = New System.Drawing.Point(0, 0)
        Me.GARSON_DEVIR.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.GARSON_DEVIR.Name = "GARSON_DEVIR"
        Me.GARSON_DEVIR.Size = New System.Drawing.Size(800, 54)
        Me.GARSON_DEVIR.TabIndex = 7
        Me.GARSON_DEVIR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GarsonDevirFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(860, 575)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "GarsonDevirFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FK_GARSON_DEVIR"
        Me.ANA_PANEL.ResumeLayout(False)
        Me.ANA_PANEL.PerformLayout()
        CType(Me.KIMIN_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KIME_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLookUpEdit2View, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_BUTON.ResumeLayout(False)
        CType(Me.GARSON_DEGISIM_GRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GARSON_DEGISIM_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KIMIN As Label
    Friend WithEvents KIME As Label
    Friend WithEvents KIMIN_TXT As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SearchLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents KIME_TXT As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SearchLookUpEdit2View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents OK As Button
    Friend WithEvents CANCEL As Button
    Private WithEvents GARSON_DEGISIM_GRD As DXSample.MyGridControl
    Private WithEvents GARSON_DEGISIM_GW As DXSample.MyGridView
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents PANEL_BUTON As MyTableLayoutPanel
    Friend WithEvents GARSON_DEVIR As MyBaslik
End Class
