<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FiyatSecFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FiyatSecFrm))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.ugrp = New P_POS.MyTableLayoutPanel()
        Me.FIYAT_SEC = New System.Windows.Forms.Label()
        Me.anapanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.ColumnCount = 1
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anapanel.Controls.Add(Me.ugrp, 0, 1)
        Me.anapanel.Controls.Add(Me.FIYAT_SEC, 0, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 2
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.Size = New System.Drawing.Size(385, 500)
        Me.anapanel.TabIndex = 0
        '
        'ugrp
        '
        Me.ugrp.ColumnCount = 1
        Me.ugrp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.ugrp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ugrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugrp.Location = New System.Drawing.Point(1, 40)
        Me.ugrp.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.ugrp.Name = "ugrp"
        Me.ugrp.RowCount = 1
        Me.ugrp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ugrp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 460.0!))
        Me.ugrp.Size = New System.Drawing.Size(384, 460)
        Me.ugrp.TabIndex = 0
        '
        'FIYAT_SEC
        '
        Me.FIYAT_SEC.BackColor = System.Drawing.Color.White
        Me.FIYAT_SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIYAT_SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.FIYAT_SEC.ForeColor = System.Drawing.Color.Black
        Me.FIYAT_SEC.Location = New System.Drawing.Point(0, 0)
        Me.FIYAT_SEC.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FIYAT_SEC.Name = "FIYAT_SEC"
        Me.FIYAT_SEC.Size = New System.Drawing.Size(385, 39)
        Me.FIYAT_SEC.TabIndex = 1
        Me.FIYAT_SEC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FiyatSecFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 500)
        Me.Controls.Add(Me.anapanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FiyatSecFrm"
        Me.Opacity = 0.95R
        Me.Text = "fiyatSecimi"
        Me.anapanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
