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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HediyeCekiFrm))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.SEC = New System.Windows.Forms.Button()
        Me.CEK_NO = New DevExpress.XtraEditors.TextEdit()
        Me.DRM = New System.Windows.Forms.Label()
        Me.FK_HEDIYE_CEKI = New P_POS.MyBaslik()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.klavyex = New System.Windows.Forms.Button()
        Me.HEDIYE_CEKLERINI_IPTAL_ET = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.CEK_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 4
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.anapanel.Controls.Add(Me.SEC, 2, 3)
        Me.anapanel.Controls.Add(Me.CEK_NO, 0, 1)
        Me.anapanel.Controls.Add(Me.DRM, 0, 2)
        Me.anapanel.Controls.Add(Me.FK_HEDIYE_CEKI, 0, 0)
        Me.anapanel.Controls.Add(Me.VAZGEC, 3, 0)
        Me.anapanel.Controls.Add(Me.klavyex, 0, 3)
        Me.anapanel.Controls.Add(Me.HEDIYE_CEKLERINI_IPTAL_ET, 1, 3)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 190)
        Me.anapanel.TabIndex = 4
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
        Me.SEC.Location = New System.Drawing.Point(192, 114)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(192, 75)
        Me.SEC.TabIndex = 14
        Me.SEC.TabStop = False
        Me.SEC.UseVisualStyleBackColor = False
        '
        'CEK_NO
        '
        Me.anapanel.SetColumnSpan(Me.CEK_NO, 4)
        Me.CEK_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CEK_NO.Location = New System.Drawing.Point(1, 56)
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
        Me.DRM.Location = New System.Drawing.Point(3, 93)
        Me.DRM.Name = "DRM"
        Me.DRM.Size = New System.Drawing.Size(379, 20)
        Me.DRM.TabIndex = 20
        '
        'FK_HEDIYE_CEKI
        '
        Me.FK_HEDIYE_CEKI.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.FK_HEDIYE_CEKI, 3)
        Me.FK_HEDIYE_CEKI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_HEDIYE_CEKI.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.FK_HEDIYE_CEKI.ForeColor = System.Drawing.Color.Crimson
        Me.FK_HEDIYE_CEKI.Location = New System.Drawing.Point(0, 0)
        Me.FK_HEDIYE_CEKI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_HEDIYE_CEKI.Name = "FK_HEDIYE_CEKI"
        Me.FK_HEDIYE_CEKI.Size = New System.Drawing.Size(320, 54)
        Me.FK_HEDIYE_CEKI.TabIndex = 21
        Me.FK_HEDIYE_CEKI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(320, 1)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(64, 53)
        Me.VAZGEC.TabIndex = 19
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'klavyex
        '
        Me.klavyex.BackColor = System.Drawing.Color.Crimson
        Me.klavyex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavyex.FlatAppearance.BorderSize = 0
        Me.klavyex.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavyex.Image = CType(resources.GetObject("klavyex.Image"), System.Drawing.Image)
        Me.klavyex.Location = New System.Drawing.Point(0, 114)
        Me.klavyex.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.klavyex.Name = "klavyex"
        Me.klavyex.Size = New System.Drawing.Size(95, 75)
        Me.klavyex.TabIndex = 18
        Me.klavyex.TabStop = False
        Me.klavyex.UseVisualStyleBackColor = False
        '
        'HEDIYE_CEKLERINI_IPTAL_ET
        '
        Me.HEDIYE_CEKLERINI_IPTAL_ET.BackColor = System.Drawing.Color.Black
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HEDIYE_CEKLERINI_IPTAL_ET.FlatAppearance.BorderSize = 0
        Me.HEDIYE_CEKLERINI_IPTAL_ET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HEDIYE_CEKLERINI_IPTAL_ET.ForeColor = System.Drawing.Color.White
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Location = New System.Drawing.Point(97, 114)
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Margin = New System.Windows.Forms.Padding(1)
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Name = "HEDIYE_CEKLERINI_IPTAL_ET"
        Me.HEDIYE_CEKLERINI_IPTAL_ET.Size = New System.Drawing.Size(94, 75)
        Me.HEDIYE_CEKLERINI_IPTAL_ET.TabIndex = 21
        Me.HEDIYE_CEKLERINI_IPTAL_ET.TabStop = False
        Me.HEDIYE_CEKLERINI_IPTAL_ET.UseVisualStyleBackColor = False
        '
        'HediyeCekiFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 190)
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
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents SEC As Button
    Friend WithEvents FK_HEDIYE_CEKI As MyBaslik
    Friend WithEvents CEK_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents klavyex As Button
    Friend WithEvents VAZGEC As Button
    Friend WithEvents DRM As Label
    Friend WithEvents HEDIYE_CEKLERINI_IPTAL_ET As Button
End Class
