<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TeraziSabitTanimlari
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.POS_SABIT_DARA = New P_POS.MyBaslik()
        Me.Panel = New P_POS.MyTableLayoutPanel()
        Me.araKaydet = New DevExpress.XtraEditors.TextEdit()
        Me.Sayi = New P_POS.SayiGirisi()
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.araKaydet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 1
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Controls.Add(Me.OK, 0, 4)
        Me.ANA_PANEL.Controls.Add(Me.POS_SABIT_DARA, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.Panel, 0, 3)
        Me.ANA_PANEL.Controls.Add(Me.araKaydet, 0, 1)
        Me.ANA_PANEL.Controls.Add(Me.Sayi, 0, 2)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 5
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 415.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(706, 1111)
        Me.ANA_PANEL.TabIndex = 6
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(0, 1009)
        Me.OK.Margin = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(704, 100)
        Me.OK.TabIndex = 10
        Me.OK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.OK.UseVisualStyleBackColor = False
        '
        'POS_SABIT_DARA
        '
        Me.POS_SABIT_DARA.BackColor = System.Drawing.Color.White
        Me.POS_SABIT_DARA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.POS_SABIT_DARA.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.POS_SABIT_DARA.ForeColor = System.Drawing.Color.Crimson
        Me.POS_SABIT_DARA.Image = My.Resources.Resources.kapat
        Me.POS_SABIT_DARA.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.POS_SABIT_DARA.Location = New System.Drawing.Point(0, 0)
        Me.POS_SABIT_DARA.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.POS_SABIT_DARA.Name = "POS_SABIT_DARA"
        Me.POS_SABIT_DARA.Size = New System.Drawing.Size(706, 100)
        Me.POS_SABIT_DARA.TabIndex = 0
        Me.POS_SABIT_DARA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel
        '
        Me.Panel.ColumnCount = 1
        Me.Panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(4, 565)
        Me.Panel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel.Name = "Panel"
        Me.Panel.RowCount = 1
        Me.Panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 441.0!))
        Me.Panel.Size = New System.Drawing.Size(698, 440)
        Me.Panel.TabIndex = 6
        '
        'araKaydet
        '
        Me.araKaydet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.araKaydet.Location = New System.Drawing.Point(4, 104)
        Me.araKaydet.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.araKaydet.Name = "araKaydet"
        Me.araKaydet.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.araKaydet.Properties.Appearance.Options.UseFont = True
        Me.araKaydet.Size = New System.Drawing.Size(698, 42)
        Me.araKaydet.TabIndex = 0
        '
        'Sayi
        '
        Me.Sayi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sayi.Location = New System.Drawing.Point(0, 146)
        Me.Sayi.Margin = New System.Windows.Forms.Padding(0)
        Me.Sayi.Name = "Sayi"
        Me.Sayi.Size = New System.Drawing.Size(706, 415)
        Me.Sayi.TabIndex = 9
        '
        'TeraziSabitTanimlari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 1111)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "TeraziSabitTanimlari"
        Me.Text = "TeraziSabitTanimlari"
        Me.ANA_PANEL.ResumeLayout(False)
        CType(Me.araKaydet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ANA_PANEL As MyTableLayoutPanel
    Friend WithEvents POS_SABIT_DARA As MyBaslik
    Friend WithEvents Panel As MyTableLayoutPanel
    Friend WithEvents araKaydet As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Sayi As SayiGirisi
    Friend WithEvents OK As Button
End Class
