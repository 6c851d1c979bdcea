<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SayiGirisi
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.bn = New System.Windows.Forms.Button()
        Me.b0 = New System.Windows.Forms.Button()
        Me.b9 = New System.Windows.Forms.Button()
        Me.b8 = New System.Windows.Forms.Button()
        Me.b7 = New System.Windows.Forms.Button()
        Me.b4 = New System.Windows.Forms.Button()
        Me.b5 = New System.Windows.Forms.Button()
        Me.b6 = New System.Windows.Forms.Button()
        Me.b1 = New System.Windows.Forms.Button()
        Me.C = New System.Windows.Forms.Button()
        Me.b3 = New System.Windows.Forms.Button()
        Me.b2 = New System.Windows.Forms.Button()
        Me.Deger = New DevExpress.XtraEditors.TextEdit()
        Me.anapanel.SuspendLayout()
        CType(Me.Deger.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 4
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.anapanel.Controls.Add(Me.bn, 3, 2)
        Me.anapanel.Controls.Add(Me.b0, 3, 1)
        Me.anapanel.Controls.Add(Me.b9, 2, 1)
        Me.anapanel.Controls.Add(Me.b8, 1, 1)
        Me.anapanel.Controls.Add(Me.b7, 0, 1)
        Me.anapanel.Controls.Add(Me.b4, 0, 2)
        Me.anapanel.Controls.Add(Me.b5, 1, 2)
        Me.anapanel.Controls.Add(Me.b6, 2, 2)
        Me.anapanel.Controls.Add(Me.b1, 0, 3)
        Me.anapanel.Controls.Add(Me.C, 3, 3)
        Me.anapanel.Controls.Add(Me.b3, 2, 3)
        Me.anapanel.Controls.Add(Me.b2, 1, 3)
        Me.anapanel.Controls.Add(Me.Deger, 0, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 4
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 53.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.anapanel.Size = New System.Drawing.Size(358, 276)
        Me.anapanel.TabIndex = 10
        '
        'bn
        '
        Me.bn.BackColor = System.Drawing.Color.CornflowerBlue
        Me.bn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn.FlatAppearance.BorderSize = 0
        Me.bn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.bn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bn.ForeColor = System.Drawing.Color.White
        Me.bn.Location = New System.Drawing.Point(267, 127)
        Me.bn.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.bn.Name = "bn"
        Me.bn.Size = New System.Drawing.Size(90, 73)
        Me.bn.TabIndex = 10
        Me.bn.TabStop = False
        Me.bn.Text = "."
        Me.bn.UseVisualStyleBackColor = False
        '
        'b0
        '
        Me.b0.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b0.FlatAppearance.BorderSize = 0
        Me.b0.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b0.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b0.ForeColor = System.Drawing.Color.White
        Me.b0.Location = New System.Drawing.Point(267, 53)
        Me.b0.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b0.Name = "b0"
        Me.b0.Size = New System.Drawing.Size(90, 73)
        Me.b0.TabIndex = 9
        Me.b0.TabStop = False
        Me.b0.Text = "0"
        Me.b0.UseVisualStyleBackColor = False
        '
        'b9
        '
        Me.b9.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b9.FlatAppearance.BorderSize = 0
        Me.b9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b9.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b9.ForeColor = System.Drawing.Color.White
        Me.b9.Location = New System.Drawing.Point(178, 53)
        Me.b9.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b9.Name = "b9"
        Me.b9.Size = New System.Drawing.Size(88, 73)
        Me.b9.TabIndex = 2
        Me.b9.TabStop = False
        Me.b9.Text = "9"
        Me.b9.UseVisualStyleBackColor = False
        '
        'b8
        '
        Me.b8.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b8.FlatAppearance.BorderSize = 0
        Me.b8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b8.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b8.ForeColor = System.Drawing.Color.White
        Me.b8.Location = New System.Drawing.Point(89, 53)
        Me.b8.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b8.Name = "b8"
        Me.b8.Size = New System.Drawing.Size(88, 73)
        Me.b8.TabIndex = 1
        Me.b8.TabStop = False
        Me.b8.Text = "8"
        Me.b8.UseVisualStyleBackColor = False
        '
        'b7
        '
        Me.b7.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b7.FlatAppearance.BorderSize = 0
        Me.b7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b7.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b7.ForeColor = System.Drawing.Color.White
        Me.b7.Location = New System.Drawing.Point(1, 53)
        Me.b7.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.b7.Name = "b7"
        Me.b7.Size = New System.Drawing.Size(87, 73)
        Me.b7.TabIndex = 0
        Me.b7.TabStop = False
        Me.b7.Text = "7"
        Me.b7.UseVisualStyleBackColor = False
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b4.FlatAppearance.BorderSize = 0
        Me.b4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b4.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b4.ForeColor = System.Drawing.Color.White
        Me.b4.Location = New System.Drawing.Point(1, 127)
        Me.b4.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.b4.Name = "b4"
        Me.b4.Size = New System.Drawing.Size(87, 73)
        Me.b4.TabIndex = 3
        Me.b4.TabStop = False
        Me.b4.Text = "4"
        Me.b4.UseVisualStyleBackColor = False
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b5.FlatAppearance.BorderSize = 0
        Me.b5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b5.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b5.ForeColor = System.Drawing.Color.White
        Me.b5.Location = New System.Drawing.Point(89, 127)
        Me.b5.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b5.Name = "b5"
        Me.b5.Size = New System.Drawing.Size(88, 73)
        Me.b5.TabIndex = 4
        Me.b5.TabStop = False
        Me.b5.Text = "5"
        Me.b5.UseVisualStyleBackColor = False
        '
        'b6
        '
        Me.b6.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b6.FlatAppearance.BorderSize = 0
        Me.b6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b6.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b6.ForeColor = System.Drawing.Color.White
        Me.b6.Location = New System.Drawing.Point(178, 127)
        Me.b6.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b6.Name = "b6"
        Me.b6.Size = New System.Drawing.Size(88, 73)
        Me.b6.TabIndex = 5
        Me.b6.TabStop = False
        Me.b6.Text = "6"
        Me.b6.UseVisualStyleBackColor = False
        '
        'b1
        '
        Me.b1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b1.FlatAppearance.BorderSize = 0
        Me.b1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b1.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b1.ForeColor = System.Drawing.Color.White
        Me.b1.Location = New System.Drawing.Point(1, 201)
        Me.b1.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(87, 74)
        Me.b1.TabIndex = 12
        Me.b1.TabStop = False
        Me.b1.Text = "1"
        Me.b1.UseVisualStyleBackColor = False
        '
        'C
        '
        Me.C.BackColor = System.Drawing.Color.RosyBrown
        Me.C.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C.FlatAppearance.BorderSize = 0
        Me.C.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.C.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.C.ForeColor = System.Drawing.Color.White
        Me.C.Location = New System.Drawing.Point(267, 201)
        Me.C.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.C.Name = "C"
        Me.C.Size = New System.Drawing.Size(90, 74)
        Me.C.TabIndex = 7
        Me.C.TabStop = False
        Me.C.Text = "C"
        Me.C.UseVisualStyleBackColor = False
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b3.FlatAppearance.BorderSize = 0
        Me.b3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b3.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b3.ForeColor = System.Drawing.Color.White
        Me.b3.Location = New System.Drawing.Point(178, 201)
        Me.b3.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b3.Name = "b3"
        Me.b3.Size = New System.Drawing.Size(88, 74)
        Me.b3.TabIndex = 6
        Me.b3.TabStop = False
        Me.b3.Text = "3"
        Me.b3.UseVisualStyleBackColor = False
        '
        'b2
        '
        Me.b2.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b2.FlatAppearance.BorderSize = 0
        Me.b2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b2.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.b2.ForeColor = System.Drawing.Color.White
        Me.b2.Location = New System.Drawing.Point(89, 201)
        Me.b2.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b2.Name = "b2"
        Me.b2.Size = New System.Drawing.Size(88, 74)
        Me.b2.TabIndex = 13
        Me.b2.TabStop = False
        Me.b2.Text = "2"
        Me.b2.UseVisualStyleBackColor = False
        '
        'Deger
        '
        Me.anapanel.SetColumnSpan(Me.Deger, 4)
        Me.Deger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Deger.EditValue = ""
        Me.Deger.Location = New System.Drawing.Point(1, 1)
        Me.Deger.Margin = New System.Windows.Forms.Padding(1)
        Me.Deger.Name = "Deger"
        Me.Deger.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.Deger.Properties.Appearance.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Deger.Properties.Appearance.Options.UseFont = True
        Me.Deger.Properties.Appearance.Options.UseForeColor = True
        Me.Deger.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Deger.Properties.Mask.BeepOnError = True
        Me.Deger.Properties.Mask.EditMask = "f2"
        Me.Deger.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.Deger.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Deger.Size = New System.Drawing.Size(356, 50)
        Me.Deger.TabIndex = 19
        Me.Deger.ToolTipTitle = "MASK_ALT"
        '
        'SayiGirisi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.anapanel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "SayiGirisi"
        Me.Size = New System.Drawing.Size(358, 276)
        Me.anapanel.ResumeLayout(False)
        CType(Me.Deger.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents bn As System.Windows.Forms.Button
    Friend WithEvents b0 As System.Windows.Forms.Button
    Friend WithEvents b9 As System.Windows.Forms.Button
    Friend WithEvents b8 As System.Windows.Forms.Button
    Friend WithEvents b7 As System.Windows.Forms.Button
    Friend WithEvents b4 As System.Windows.Forms.Button
    Friend WithEvents b5 As System.Windows.Forms.Button
    Friend WithEvents b6 As System.Windows.Forms.Button
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents C As System.Windows.Forms.Button
    Friend WithEvents b3 As System.Windows.Forms.Button
    Friend WithEvents b2 As System.Windows.Forms.Button
    Friend WithEvents Deger As DevExpress.XtraEditors.TextEdit
End Class
