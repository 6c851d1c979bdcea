<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HediyeCekiFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HediyeCekiFrm))
        Me.anapanel = New MyTableLayoutPanel()
        Me.HEDIYE_CEKLERINI_IPTAL_ET = New System.Windows.Forms.Button()
        Me.klavye = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.SEC = New System.Windows.Forms.Button()
        Me.CEK_NO = New DevExpress.XtraEditors.TextEdit()
        Me.DRM = New System.Windows.Forms.Label()
        Me.FK_HEDIYE_CEKI = New System.Windows.Forms.Label()
        Me.anapanel.SuspendLayout()
        CType(Me.CEK_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 4
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.99876!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.00026!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.00046!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.00051!))
        Me.anapanel.Controls.Add(Me.HEDIYE_CEKLERINI_IPTAL_ET, 0, 3)
        Me.anapanel.Controls.Add(Me.klavye, 1, 3)
        Me.anapanel.Controls.Add(Me.VAZGEC, 3, 3)
        Me.anapanel.Controls.Add(Me.SEC, 2, 3)
        Me.anapanel.Controls.Add(Me.CEK_NO, 0, 1)
        Me.anapanel.Controls.Add(Me.DRM, 0, 2)
        Me.anapanel.Controls.Add(Me.FK_HEDIYE_CEKI, 0, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 175)
        Me.anapanel.TabIndex = 4
        '
        'HEDIYE_CEKLERINI_IPTAL_ET
        '
        Me.HEDIYE_CEKLERINI_IPTAL_ET.BackColor = System.Drawing.Color.Black
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HEDIYE_CEKLERINI_IPTAL_ET.FlatAppearance.BorderSize = 0
        Me.HEDIYE_CEKLERINI_IPTAL_ET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HEDIYE_CEKLERINI_IPTAL_ET.ForeColor = System.Drawing.Color.White
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Location = New System.Drawing.Point(1, 100)
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Margin = New System.Windows.Forms.Padding(1)
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Name = "HEDIYE_CEKLERINI_IPTAL_ET"
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Size = New System.Drawing.Size(94, 74)
        Me.HEDIYE_CEKLERINI_IPTAL_ET.TabIndex = 21
        Me.HEDIYE_CEKLERINI_IPTAL_ET.TabStop = False
        Me.HEDIYE_CEKLERINI_IPTAL_ET.UseVisualStyleBackColor = False
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.Crimson
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = CType(resources.GetObject("klavye.Image"), System.Drawing.Image)
        Me.klavye.Location = New System.Drawing.Point(96, 100)
        Me.klavye.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(76, 74)
        Me.klavye.TabIndex = 18
        Me.klavye.TabStop = False
        Me.klavye.UseVisualStyleBackColor = False
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.Crimson
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.frmKapat
        Me.VAZGEC.Location = New System.Drawing.Point(307, 100)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(77, 74)
        Me.VAZGEC.TabIndex = 19
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'SEC
        '
        Me.SEC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SEC.FlatAppearance.BorderSize = 0
        Me.SEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SEC.ForeColor = System.Drawing.Color.White
        Me.SEC.Image = My.Resources.Resources.ok
        Me.SEC.Location = New System.Drawing.Point(173, 100)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(133, 74)
        Me.SEC.TabIndex = 14
        Me.SEC.TabStop = False
        Me.SEC.UseVisualStyleBackColor = False
        '
        'CEK_NO
        '
        Me.anapanel.SetColumnSpan(Me.CEK_NO, 4)
        Me.CEK_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CEK_NO.Location = New System.Drawing.Point(1, 42)
        Me.CEK_NO.Margin = New System.Windows.Forms.Padding(1, 1, 2, 0)
        Me.CEK_NO.Name = "CEK_NO"
        Me.CEK_NO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CEK_NO.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.CEK_NO.Properties.Appearance.Options.UseFont = True
        Me.CEK_NO.Properties.Appearance.Options.UseForeColor = True
        Me.CEK_NO.Properties.Appearance.Options.UseTextOptions = True
        Me.CEK_NO.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.CEK_NO.Properties.Mask.BeepOnError = True
        Me.CEK_NO.Size = New System.Drawing.Size(382, 34)
        Me.CEK_NO.TabIndex = 0
        '
        'DRM
        '
        Me.DRM.AutoSize = True
        Me.anapanel.SetColumnSpan(Me.DRM, 4)
        Me.DRM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DRM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DRM.Location = New System.Drawing.Point(3, 79)
        Me.DRM.Name = "DRM"
        Me.DRM.Size = New System.Drawing.Size(379, 20)
        Me.DRM.TabIndex = 20
        '
        'FK_HEDIYE_CEKI
        '
        Me.FK_HEDIYE_CEKI.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.FK_HEDIYE_CEKI, 4)
        Me.FK_HEDIYE_CEKI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_HEDIYE_CEKI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.FK_HEDIYE_CEKI.ForeColor = System.Drawing.Color.Black
        Me.FK_HEDIYE_CEKI.Location = New System.Drawing.Point(0, 0)
        Me.FK_HEDIYE_CEKI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_HEDIYE_CEKI.Name = "FK_HEDIYE_CEKI"
        Me.FK_HEDIYE_CEKI.Size = New System.Drawing.Size(385, 40)
        Me.FK_HEDIYE_CEKI.TabIndex = 16
        Me.FK_HEDIYE_CEKI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HediyeCekiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 175)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HediyeCekiFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "HEDIYE_CEKI"
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        CType(Me.CEK_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents klavye As System.Windows.Forms.Button
End Class
