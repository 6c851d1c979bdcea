<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BekleyenlerFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BekleyenlerFrm))
        Me.ANA_GRUPLAR = New P_POS.MyTableLayoutPanel()
        Me.PANLE_ANA = New P_POS.MyTableLayoutPanel()
        Me.BaslikPanel = New P_POS.MyTableLayoutPanel()
        Me.FK_BEKLEYENLER = New P_POS.MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.txtArama = New DevExpress.XtraEditors.TextEdit()
        Me.PANLE_ANA.SuspendLayout()
        Me.BaslikPanel.SuspendLayout()
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_GRUPLAR
        '
        Me.ANA_GRUPLAR.ColumnCount = 1
        Me.ANA_GRUPLAR.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_GRUPLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_GRUPLAR.Location = New System.Drawing.Point(0, 145)
        Me.ANA_GRUPLAR.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_GRUPLAR.Name = "ANA_GRUPLAR"
        Me.ANA_GRUPLAR.RowCount = 1
        Me.ANA_GRUPLAR.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_GRUPLAR.Size = New System.Drawing.Size(578, 472)
        Me.ANA_GRUPLAR.TabIndex = 0
        '
        'PANLE_ANA
        '
        Me.PANLE_ANA.ColumnCount = 1
        Me.PANLE_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANLE_ANA.Controls.Add(Me.ANA_GRUPLAR, 0, 2)
        Me.PANLE_ANA.Controls.Add(Me.BaslikPanel, 0, 0)
        Me.PANLE_ANA.Controls.Add(Me.txtArama, 0, 1)
        Me.PANLE_ANA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANLE_ANA.Location = New System.Drawing.Point(0, 0)
        Me.PANLE_ANA.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PANLE_ANA.Name = "PANLE_ANA"
        Me.PANLE_ANA.RowCount = 3
        Me.PANLE_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.PANLE_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.PANLE_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANLE_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PANLE_ANA.Size = New System.Drawing.Size(578, 617)
        Me.PANLE_ANA.TabIndex = 1
        '
        'BaslikPanel
        '
        Me.BaslikPanel.ColumnCount = 2
        Me.BaslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BaslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.BaslikPanel.Controls.Add(Me.FK_BEKLEYENLER, 0, 0)
        Me.BaslikPanel.Controls.Add(Me.KAPAT, 1, 0)
        Me.BaslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.BaslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.BaslikPanel.Name = "BaslikPanel"
        Me.BaslikPanel.RowCount = 1
        Me.BaslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BaslikPanel.Size = New System.Drawing.Size(578, 85)
        Me.BaslikPanel.TabIndex = 10
        '
        'FK_BEKLEYENLER
        '
        Me.FK_BEKLEYENLER.BackColor = System.Drawing.Color.White
        Me.FK_BEKLEYENLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_BEKLEYENLER.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.FK_BEKLEYENLER.ForeColor = System.Drawing.Color.Crimson
        Me.FK_BEKLEYENLER.Location = New System.Drawing.Point(0, 0)
        Me.FK_BEKLEYENLER.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.FK_BEKLEYENLER.Name = "FK_BEKLEYENLER"
        Me.FK_BEKLEYENLER.Size = New System.Drawing.Size(488, 83)
        Me.FK_BEKLEYENLER.TabIndex = 0
        Me.FK_BEKLEYENLER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(488, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(90, 85)
        Me.KAPAT.TabIndex = 9
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'txtArama
        '
        Me.txtArama.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtArama.EditValue = ""
        Me.txtArama.Location = New System.Drawing.Point(2, 87)
        Me.txtArama.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArama.Name = "txtArama"
        Me.txtArama.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.txtArama.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtArama.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtArama.Properties.Appearance.Options.UseBackColor = True
        Me.txtArama.Properties.Appearance.Options.UseFont = True
        Me.txtArama.Properties.NullText = "BELEYEN_ARAMA"
        Me.txtArama.Properties.NullValuePrompt = "BELEYEN_ARAMA"
        Me.txtArama.Properties.NullValuePromptShowForEmptyValue = True
        Me.txtArama.Properties.ShowNullValuePromptWhenFocused = True
        Me.txtArama.Size = New System.Drawing.Size(574, 44)
        Me.txtArama.TabIndex = 0
        '
        'BekleyenlerFrm
        '
        Me.KeyPreview = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(578, 617)
        Me.Controls.Add(Me.PANLE_ANA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "BekleyenlerFrm"
        Me.Text = "FK_BEKLEYNLER"
        Me.PANLE_ANA.ResumeLayout(False)
        Me.BaslikPanel.ResumeLayout(False)
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
