<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArtttirimFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ArtttirimFrm))
        Me.bn = New System.Windows.Forms.Button()
        Me.b0 = New System.Windows.Forms.Button()
        Me.b9 = New System.Windows.Forms.Button()
        Me.b8 = New System.Windows.Forms.Button()
        Me.b7 = New System.Windows.Forms.Button()
        Me.b4 = New System.Windows.Forms.Button()
        Me.b5 = New System.Windows.Forms.Button()
        Me.YUZDE_ARTIR = New System.Windows.Forms.Button()
        Me.FK_ARTTIRIM = New P_POS.MyBaslik()
        Me.b1 = New System.Windows.Forms.Button()
        Me.C = New System.Windows.Forms.Button()
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.b6 = New System.Windows.Forms.Button()
        Me.b3 = New System.Windows.Forms.Button()
        Me.b2 = New System.Windows.Forms.Button()
        Me.A1 = New System.Windows.Forms.Button()
        Me.A2 = New System.Windows.Forms.Button()
        Me.A3 = New System.Windows.Forms.Button()
        Me.A4 = New System.Windows.Forms.Button()
        Me.tutar = New DevExpress.XtraEditors.TextEdit()
        Me.TUTAR_DEGIS = New System.Windows.Forms.Button()
        Me.anapanel.SuspendLayout()
        CType(Me.tutar.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'bn
        '
        Me.bn.BackColor = System.Drawing.Color.CornflowerBlue
        Me.bn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bn.FlatAppearance.BorderSize = 0
        Me.bn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.bn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bn.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.bn.ForeColor = System.Drawing.Color.White
        Me.bn.Location = New System.Drawing.Point(288, 257)
        Me.bn.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.bn.Name = "bn"
        Me.bn.Size = New System.Drawing.Size(96, 70)
        Me.bn.TabIndex = 10
        Me.bn.TabStop = false
        Me.bn.Text = "."
        Me.bn.UseVisualStyleBackColor = false
        '
        'b0
        '
        Me.b0.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b0.FlatAppearance.BorderSize = 0
        Me.b0.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b0.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b0.ForeColor = System.Drawing.Color.White
        Me.b0.Location = New System.Drawing.Point(288, 186)
        Me.b0.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b0.Name = "b0"
        Me.b0.Size = New System.Drawing.Size(96, 70)
        Me.b0.TabIndex = 9
        Me.b0.TabStop = false
        Me.b0.Text = "0"
        Me.b0.UseVisualStyleBackColor = false
        '
        'b9
        '
        Me.b9.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b9.FlatAppearance.BorderSize = 0
        Me.b9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b9.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b9.ForeColor = System.Drawing.Color.White
        Me.b9.Location = New System.Drawing.Point(192, 186)
        Me.b9.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b9.Name = "b9"
        Me.b9.Size = New System.Drawing.Size(95, 70)
        Me.b9.TabIndex = 2
        Me.b9.TabStop = false
        Me.b9.Text = "9"
        Me.b9.UseVisualStyleBackColor = false
        '
        'b8
        '
        Me.b8.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b8.FlatAppearance.BorderSize = 0
        Me.b8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b8.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b8.ForeColor = System.Drawing.Color.White
        Me.b8.Location = New System.Drawing.Point(96, 186)
        Me.b8.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b8.Name = "b8"
        Me.b8.Size = New System.Drawing.Size(95, 70)
        Me.b8.TabIndex = 1
        Me.b8.TabStop = false
        Me.b8.Text = "8"
        Me.b8.UseVisualStyleBackColor = false
        '
        'b7
        '
        Me.b7.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b7.FlatAppearance.BorderSize = 0
        Me.b7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b7.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b7.ForeColor = System.Drawing.Color.White
        Me.b7.Location = New System.Drawing.Point(0, 186)
        Me.b7.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b7.Name = "b7"
        Me.b7.Size = New System.Drawing.Size(95, 70)
        Me.b7.TabIndex = 0
        Me.b7.TabStop = false
        Me.b7.Text = "7"
        Me.b7.UseVisualStyleBackColor = false
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b4.FlatAppearance.BorderSize = 0
        Me.b4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b4.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b4.ForeColor = System.Drawing.Color.White
        Me.b4.Location = New System.Drawing.Point(0, 257)
        Me.b4.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b4.Name = "b4"
        Me.b4.Size = New System.Drawing.Size(95, 70)
        Me.b4.TabIndex = 3
        Me.b4.TabStop = false
        Me.b4.Text = "4"
        Me.b4.UseVisualStyleBackColor = false
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b5.FlatAppearance.BorderSize = 0
        Me.b5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b5.ForeColor = System.Drawing.Color.White
        Me.b5.Location = New System.Drawing.Point(96, 257)
        Me.b5.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b5.Name = "b5"
        Me.b5.Size = New System.Drawing.Size(95, 70)
        Me.b5.TabIndex = 4
        Me.b5.TabStop = false
        Me.b5.Text = "5"
        Me.b5.UseVisualStyleBackColor = false
        '
        'YUZDE_ARTIR
        '
        Me.YUZDE_ARTIR.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.YUZDE_ARTIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YUZDE_ARTIR.FlatAppearance.BorderSize = 0
        Me.YUZDE_ARTIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.YUZDE_ARTIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YUZDE_ARTIR.Font = New System.Drawing.Font("Segoe UI Semibold", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.YUZDE_ARTIR.ForeColor = System.Drawing.Color.White
        Me.YUZDE_ARTIR.Location = New System.Drawing.Point(288, 127)
        Me.YUZDE_ARTIR.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.YUZDE_ARTIR.Name = "YUZDE_ARTIR"
        Me.YUZDE_ARTIR.Size = New System.Drawing.Size(96, 58)
        Me.YUZDE_ARTIR.TabIndex = 14
        Me.YUZDE_ARTIR.Text = "YUZDE"
        Me.YUZDE_ARTIR.UseVisualStyleBackColor = false
        '
        'FK_ARTTIRIM
        '
        Me.FK_ARTTIRIM.BackColor = System.Drawing.Color.White
        Me.anapanel.SetColumnSpan(Me.FK_ARTTIRIM, 4)
        Me.FK_ARTTIRIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_ARTTIRIM.Font = New System.Drawing.Font("Segoe UI Semibold", 18!, System.Drawing.FontStyle.Bold)
        Me.FK_ARTTIRIM.ForeColor = System.Drawing.Color.Crimson
        Me.FK_ARTTIRIM.Image = My.Resources.Resources.kapat
        Me.FK_ARTTIRIM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FK_ARTTIRIM.Location = New System.Drawing.Point(1, 0)
        Me.FK_ARTTIRIM.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.FK_ARTTIRIM.Name = "FK_ARTTIRIM"
        Me.FK_ARTTIRIM.Size = New System.Drawing.Size(384, 54)
        Me.FK_ARTTIRIM.TabIndex = 15
        Me.FK_ARTTIRIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'b1
        '
        Me.b1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b1.FlatAppearance.BorderSize = 0
        Me.b1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b1.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b1.ForeColor = System.Drawing.Color.White
        Me.b1.Location = New System.Drawing.Point(0, 328)
        Me.b1.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(95, 71)
        Me.b1.TabIndex = 12
        Me.b1.TabStop = false
        Me.b1.Text = "1"
        Me.b1.UseVisualStyleBackColor = false
        '
        'C
        '
        Me.C.BackColor = System.Drawing.Color.RosyBrown
        Me.C.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C.FlatAppearance.BorderSize = 0
        Me.C.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.C.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C.Font = New System.Drawing.Font("Segoe UI Semibold", 20.5!, System.Drawing.FontStyle.Bold)
        Me.C.ForeColor = System.Drawing.Color.White
        Me.C.Location = New System.Drawing.Point(288, 328)
        Me.C.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.C.Name = "C"
        Me.C.Size = New System.Drawing.Size(96, 71)
        Me.C.TabIndex = 7
        Me.C.TabStop = false
        Me.C.Text = "C"
        Me.C.UseVisualStyleBackColor = false
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 4
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.Controls.Add(Me.bn, 3, 4)
        Me.anapanel.Controls.Add(Me.b0, 3, 3)
        Me.anapanel.Controls.Add(Me.b9, 2, 3)
        Me.anapanel.Controls.Add(Me.b8, 1, 3)
        Me.anapanel.Controls.Add(Me.b7, 0, 3)
        Me.anapanel.Controls.Add(Me.b4, 0, 4)
        Me.anapanel.Controls.Add(Me.b5, 1, 4)
        Me.anapanel.Controls.Add(Me.b6, 2, 4)
        Me.anapanel.Controls.Add(Me.YUZDE_ARTIR, 3, 2)
        Me.anapanel.Controls.Add(Me.FK_ARTTIRIM, 0, 0)
        Me.anapanel.Controls.Add(Me.b1, 0, 5)
        Me.anapanel.Controls.Add(Me.C, 3, 5)
        Me.anapanel.Controls.Add(Me.b3, 2, 5)
        Me.anapanel.Controls.Add(Me.b2, 1, 5)
        Me.anapanel.Controls.Add(Me.A1, 0, 1)
        Me.anapanel.Controls.Add(Me.A2, 1, 1)
        Me.anapanel.Controls.Add(Me.A3, 2, 1)
        Me.anapanel.Controls.Add(Me.A4, 3, 1)
        Me.anapanel.Controls.Add(Me.tutar, 0, 2)
        Me.anapanel.Controls.Add(Me.TUTAR_DEGIS, 2, 2)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 6
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.anapanel.Size = New System.Drawing.Size(385, 400)
        Me.anapanel.TabIndex = 4
        '
        'b6
        '
        Me.b6.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b6.FlatAppearance.BorderSize = 0
        Me.b6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b6.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b6.ForeColor = System.Drawing.Color.White
        Me.b6.Location = New System.Drawing.Point(192, 257)
        Me.b6.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b6.Name = "b6"
        Me.b6.Size = New System.Drawing.Size(95, 70)
        Me.b6.TabIndex = 5
        Me.b6.TabStop = false
        Me.b6.Text = "6"
        Me.b6.UseVisualStyleBackColor = false
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b3.FlatAppearance.BorderSize = 0
        Me.b3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b3.ForeColor = System.Drawing.Color.White
        Me.b3.Location = New System.Drawing.Point(192, 328)
        Me.b3.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b3.Name = "b3"
        Me.b3.Size = New System.Drawing.Size(95, 71)
        Me.b3.TabIndex = 6
        Me.b3.TabStop = false
        Me.b3.Text = "3"
        Me.b3.UseVisualStyleBackColor = false
        '
        'b2
        '
        Me.b2.BackColor = System.Drawing.Color.CornflowerBlue
        Me.b2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b2.FlatAppearance.BorderSize = 0
        Me.b2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.b2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b2.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.b2.ForeColor = System.Drawing.Color.White
        Me.b2.Location = New System.Drawing.Point(96, 328)
        Me.b2.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.b2.Name = "b2"
        Me.b2.Size = New System.Drawing.Size(95, 71)
        Me.b2.TabIndex = 13
        Me.b2.TabStop = false
        Me.b2.Text = "2"
        Me.b2.UseVisualStyleBackColor = false
        '
        'A1
        '
        Me.A1.BackColor = System.Drawing.Color.Crimson
        Me.A1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A1.FlatAppearance.BorderSize = 0
        Me.A1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A1.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.A1.ForeColor = System.Drawing.Color.White
        Me.A1.Location = New System.Drawing.Point(0, 56)
        Me.A1.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.A1.Name = "A1"
        Me.A1.Size = New System.Drawing.Size(95, 70)
        Me.A1.TabIndex = 22
        Me.A1.TabStop = false
        Me.A1.Text = "%5"
        Me.A1.UseVisualStyleBackColor = false
        '
        'A2
        '
        Me.A2.BackColor = System.Drawing.Color.Crimson
        Me.A2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A2.FlatAppearance.BorderSize = 0
        Me.A2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A2.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.A2.ForeColor = System.Drawing.Color.White
        Me.A2.Location = New System.Drawing.Point(96, 56)
        Me.A2.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.A2.Name = "A2"
        Me.A2.Size = New System.Drawing.Size(95, 70)
        Me.A2.TabIndex = 23
        Me.A2.TabStop = false
        Me.A2.Text = "%10"
        Me.A2.UseVisualStyleBackColor = false
        '
        'A3
        '
        Me.A3.BackColor = System.Drawing.Color.Crimson
        Me.A3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A3.FlatAppearance.BorderSize = 0
        Me.A3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A3.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.A3.ForeColor = System.Drawing.Color.White
        Me.A3.Location = New System.Drawing.Point(192, 56)
        Me.A3.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.A3.Name = "A3"
        Me.A3.Size = New System.Drawing.Size(95, 70)
        Me.A3.TabIndex = 24
        Me.A3.TabStop = false
        Me.A3.Text = "%15"
        Me.A3.UseVisualStyleBackColor = false
        '
        'A4
        '
        Me.A4.BackColor = System.Drawing.Color.Crimson
        Me.A4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A4.FlatAppearance.BorderSize = 0
        Me.A4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A4.Font = New System.Drawing.Font("Segoe UI", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.A4.ForeColor = System.Drawing.Color.White
        Me.A4.Location = New System.Drawing.Point(288, 56)
        Me.A4.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.A4.Name = "A4"
        Me.A4.Size = New System.Drawing.Size(96, 70)
        Me.A4.TabIndex = 25
        Me.A4.TabStop = false
        Me.A4.Text = "%20"
        Me.A4.UseVisualStyleBackColor = false
        '
        'tutar
        '
        Me.anapanel.SetColumnSpan(Me.tutar, 2)
        Me.tutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tutar.Location = New System.Drawing.Point(0, 136)
        Me.tutar.Margin = New System.Windows.Forms.Padding(0, 10, 1, 0)
        Me.tutar.Name = "tutar"
        Me.tutar.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.tutar.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.tutar.Properties.Appearance.Options.UseFont = true
        Me.tutar.Properties.Appearance.Options.UseForeColor = true
        Me.tutar.Properties.Appearance.Options.UseTextOptions = true
        Me.tutar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tutar.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tutar.Properties.Mask.BeepOnError = true
        Me.tutar.Properties.Mask.EditMask = "n2"
        Me.tutar.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.tutar.Size = New System.Drawing.Size(191, 42)
        Me.tutar.TabIndex = 0
        '
        'TUTAR_DEGIS
        '
        Me.TUTAR_DEGIS.BackColor = System.Drawing.Color.Indigo
        Me.TUTAR_DEGIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTAR_DEGIS.FlatAppearance.BorderSize = 0
        Me.TUTAR_DEGIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TUTAR_DEGIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162,Byte))
        Me.TUTAR_DEGIS.ForeColor = System.Drawing.Color.White
        Me.TUTAR_DEGIS.Location = New System.Drawing.Point(192, 127)
        Me.TUTAR_DEGIS.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.TUTAR_DEGIS.Name = "TUTAR_DEGIS"
        Me.TUTAR_DEGIS.Size = New System.Drawing.Size(95, 58)
        Me.TUTAR_DEGIS.TabIndex = 26
        Me.TUTAR_DEGIS.TabStop = false
        Me.TUTAR_DEGIS.Text = "TUTAR"
        Me.TUTAR_DEGIS.UseVisualStyleBackColor = false
        '
        'ArtttirimFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 400)
        Me.Controls.Add(Me.anapanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "ArtttirimFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ARTTTIRIM_FRM"
        Me.anapanel.ResumeLayout(false)
        CType(Me.tutar.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents bn As System.Windows.Forms.Button
    Friend WithEvents b0 As System.Windows.Forms.Button
    Friend WithEvents b9 As System.Windows.Forms.Button
    Friend WithEvents b8 As System.Windows.Forms.Button
    Friend WithEvents b7 As System.Windows.Forms.Button
    Friend WithEvents b4 As System.Windows.Forms.Button
    Friend WithEvents b5 As System.Windows.Forms.Button
    Friend WithEvents YUZDE_ARTIR As System.Windows.Forms.Button
    Friend WithEvents FK_ARTTIRIM As MyBaslik
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents b6 As System.Windows.Forms.Button
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents C As System.Windows.Forms.Button
    Friend WithEvents b3 As System.Windows.Forms.Button
    Friend WithEvents b2 As System.Windows.Forms.Button
    Friend WithEvents A1 As System.Windows.Forms.Button
    Friend WithEvents A2 As System.Windows.Forms.Button
    Friend WithEvents A3 As System.Windows.Forms.Button
    Friend WithEvents A4 As System.Windows.Forms.Button
    Friend WithEvents tutar As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TUTAR_DEGIS As System.Windows.Forms.Button
End Class
