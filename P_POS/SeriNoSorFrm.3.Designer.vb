<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SeriNoSorFrm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SeriNoSorFrm))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.SERI_NO = New DevExpress.XtraEditors.TextEdit()
        Me.DRM = New System.Windows.Forms.Label()
        Me.SERI_NO_GIRISI = New System.Windows.Forms.Label()
        Me.klavye = New System.Windows.Forms.Button()
        Me.SEC = New System.Windows.Forms.Button()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.SERI_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 3
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.anapanel.Controls.Add(Me.SERI_NO, 0, 1)
        Me.anapanel.Controls.Add(Me.DRM, 0, 2)
        Me.anapanel.Controls.Add(Me.SERI_NO_GIRISI, 0, 0)
        Me.anapanel.Controls.Add(Me.klavye, 0, 3)
        Me.anapanel.Controls.Add(Me.SEC, 1, 3)
        Me.anapanel.Controls.Add(Me.VAZGEC, 2, 3)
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
        Me.anapanel.TabIndex = 5
        '
        'SERI_NO
        '
        Me.anapanel.SetColumnSpan(Me.SERI_NO, 3)
        Me.SERI_NO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SERI_NO.Location = New System.Drawing.Point(1, 42)
        Me.SERI_NO.Margin = New System.Windows.Forms.Padding(1, 1, 2, 0)
        Me.SERI_NO.Name = "SERI_NO"
        Me.SERI_NO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SERI_NO.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.SERI_NO.Properties.Appearance.Options.UseFont = True
        Me.SERI_NO.Properties.Appearance.Options.UseForeColor = True
        Me.SERI_NO.Properties.Appearance.Options.UseTextOptions = True
        Me.SERI_NO.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SERI_NO.Properties.Mask.BeepOnError = True
        Me.SERI_NO.Size = New System.Drawing.Size(382, 30)
        Me.SERI_NO.TabIndex = 0
        '
        'DRM
        '
        Me.DRM.AutoSize = True
        Me.anapanel.SetColumnSpan(Me.DRM, 3)
        Me.DRM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DRM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DRM.Location = New System.Drawing.Point(3, 79)
        Me.DRM.Name = "DRM"
        Me.DRM.Size = New System.Drawing.Size(379, 20)
        Me.DRM.TabIndex = 20
        '
        'SERI_NO_GIRISI
        '
        Me.SERI_NO_GIRISI.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.SERI_NO_GIRISI, 3)
        Me.SERI_NO_GIRISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SERI_NO_GIRISI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SERI_NO_GIRISI.ForeColor = System.Drawing.Color.Black
        Me.SERI_NO_GIRISI.Location = New System.Drawing.Point(0, 0)
        Me.SERI_NO_GIRISI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.SERI_NO_GIRISI.Name = "SERI_NO_GIRISI"
        Me.SERI_NO_GIRISI.Size = New System.Drawing.Size(385, 40)
        Me.SERI_NO_GIRISI.TabIndex = 16
        Me.SERI_NO_GIRISI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.Crimson
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = CType(resources.GetObject("klavye.Image"), System.Drawing.Image)
        Me.klavye.Location = New System.Drawing.Point(0, 100)
        Me.klavye.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(76, 74)
        Me.klavye.TabIndex = 18
        Me.klavye.TabStop = False
        Me.klavye.UseVisualStyleBackColor = False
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
        Me.SEC.Location = New System.Drawing.Point(77, 100)
        Me.SEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.SEC.Name = "SEC"
        Me.SEC.Size = New System.Drawing.Size(230, 74)
        Me.SEC.TabIndex = 14
        Me.SEC.TabStop = False
        Me.SEC.UseVisualStyleBackColor = False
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
        Me.VAZGEC.Location = New System.Drawing.Point(308, 100)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(76, 74)
        Me.VAZGEC.TabIndex = 19
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'SeriNoSorFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 175)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SeriNoSorFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OZEL_KOD_SOR"
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        CType(Me.SERI_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
