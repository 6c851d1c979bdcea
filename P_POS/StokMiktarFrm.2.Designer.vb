<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StokMiktarFrm
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GRD = New P_POS.DXSample.MyGridControl()
        Me.GW = New P_POS.DXSample.MyGridView()
        Me.AnaPanel = New P_POS.MyTableLayoutPanel()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.STOK_LOKASYON_DAGILIMI = New P_POS.MyBaslik()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AnaPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GRD
        '
        Me.AnaPanel.SetColumnSpan(Me.GRD, 2)
        Me.GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD.Location = New System.Drawing.Point(0, 55)
        Me.GRD.MainView = Me.GW
        Me.GRD.Margin = New System.Windows.Forms.Padding(0)
        Me.GRD.Name = "GRD"
        Me.GRD.Size = New System.Drawing.Size(700, 345)
        Me.GRD.TabIndex = 1
        Me.GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GW})
        '
        'GW
        '
        Me.GW.Appearance.ViewCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GW.Appearance.ViewCaption.Options.UseFont = True
        Me.GW.ColumnPanelRowHeight = 50
        Me.GW.GridControl = Me.GRD
        Me.GW.Name = "GW"
        Me.GW.OptionsBehavior.Editable = False
        Me.GW.OptionsSelection.CheckBoxSelectorColumnWidth = 25
        Me.GW.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.GW.OptionsView.ShowGroupPanel = False
        Me.GW.OptionsView.ShowIndicator = False
        Me.GW.OptionsView.ShowViewCaption = True
        '
        'AnaPanel
        '
        Me.AnaPanel.ColumnCount = 2
        Me.AnaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AnaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.AnaPanel.Controls.Add(Me.GRD, 0, 1)
        Me.AnaPanel.Controls.Add(Me.CANCEL, 1, 0)
        Me.AnaPanel.Controls.Add(Me.STOK_LOKASYON_DAGILIMI, 0, 0)
        Me.AnaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AnaPanel.Location = New System.Drawing.Point(0, 0)
        Me.AnaPanel.Name = "AnaPanel"
        Me.AnaPanel.RowCount = 2
        Me.AnaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.AnaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AnaPanel.Size = New System.Drawing.Size(700, 400)
        Me.AnaPanel.TabIndex = 2
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.White
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.kapat
        Me.CANCEL.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CANCEL.Location = New System.Drawing.Point(641, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(58, 54)
        Me.CANCEL.TabIndex = 4
        Me.CANCEL.TabStop = False
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'STOK_LOKASYON_DAGILIMI
        '
        Me.STOK_LOKASYON_DAGILIMI.Name = "STOK_LOKASYON_DAGILIMI"
        '
        'StokMiktarFrm
        '
        Me.BackColor = System.Drawing.Color.White
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 400)
        Me.Controls.Add(Me.AnaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "StokMiktarFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "StokMiktar"
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AnaPanel.ResumeLayout(False)
        Me.AnaPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
