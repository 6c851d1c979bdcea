<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EtiketAd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EtiketAd))
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.AD = New DevExpress.XtraEditors.TextEdit()
        Me.ADI = New P_POS.MyBaslik()
        Me.klavye = New System.Windows.Forms.Button()
        Me.SEC = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.AD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.VAZGEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(324, 1)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(60, 53)
        Me.VAZGEC.TabIndex = 19
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 3
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.99999!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anapanel.Controls.Add(Me.AD, 0, 1)
        Me.anapanel.Controls.Add(Me.ADI, 0, 0)
        Me.anapanel.Controls.Add(Me.klavye, 0, 2)
        Me.anapanel.Controls.Add(Me.SEC, 1, 2)
        Me.anapanel.Controls.Add(Me.VAZGEC, 2, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 165)
        Me.anapanel.TabIndex = 5
        '
        'AD
        '
        Me.anapanel.SetColumnSpan(Me.AD, 3)
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Location = New System.Drawing.Point(1, 56)
        Me.AD.Margin = New System.Windows.Forms.Padding(1, 1, 2, 0)
        Me.AD.Name = "AD"
        Me.AD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.AD.Properties.Appearance.Options.UseFont = True
        Me.AD.Properties.Appearance.Options.UseForeColor = True
        Me.AD.Properties.Appearance.Options.UseTextOptions = True
        Me.AD.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.AD.Properties.Mask.BeepOnError = True
        Me.AD.Size = New System.Drawing.Size(382, 34)
        Me.AD.TabIndex = 0
        '
        'ADI
        '
        Me.ADI.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.ADI, 2)
        Me.ADI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADI.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.ADI.ForeColor = System.Drawing.Color.Crimson
        Me.ADI.Location = New System.Drawing.Point(0, 0)
        Me.ADI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.ADI.Name = "ADI"
        Me.ADI.Size = New System.Drawing.Size(324, 54)
        Me.ADI.TabIndex = 1
        Me.ADI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.Crimson
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = CType(resources.GetObject("klavye.Image"), System.Drawing.Image)
        Me.klavye.Location = New System.Drawing.Point(0, 94)
        Me.klavye.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(161, 70)
        Me.klavye.TabIndex = 18
        Me.klavye.TabStop = False
        Me.klavye.UseVisualStyleBackColor = False
        '
        'SEC
        '
        Me.SEC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.anapanel.SetColumnSpan(Me.SEC, 2)
        Me.SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEC.FlatAppearance.BorderSize = 0
        Me.SEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SEC.ForeColor = System.Drawing.Color.White
        Me.SEC.Image = My.Resources.Resources.ok
        Me.SEC.Location = New System.Drawing.Point(162, 94)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(222, 70)
        Me.SEC.TabIndex = 14
        Me.SEC.TabStop = False
        Me.SEC.UseVisualStyleBackColor = False
        '
        'EtiketAd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 165)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "EtiketAd"
        Me.Text = "SandalyeAdi"
        Me.anapanel.ResumeLayout(False)
        CType(Me.AD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VAZGEC As System.Windows.Forms.Button
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents klavye As System.Windows.Forms.Button
    Friend WithEvents SEC As System.Windows.Forms.Button
    Friend WithEvents AD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ADI As MyBaslik
End Class
