<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class masaBtn
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.LABEL = New DevExpress.XtraEditors.LabelControl()
        Me.SuspendLayout()
        '
        'LABEL
        '
        Me.LABEL.AllowHtmlString = True
        Me.LABEL.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LABEL.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.LABEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LABEL.Appearance.ForeColor = System.Drawing.Color.White
        Me.LABEL.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.LABEL.Appearance.Options.UseBackColor = True
        Me.LABEL.Appearance.Options.UseBorderColor = True
        Me.LABEL.Appearance.Options.UseFont = True
        Me.LABEL.Appearance.Options.UseForeColor = True
        Me.LABEL.Appearance.Options.UseImageAlign = True
        Me.LABEL.Appearance.Options.UseTextOptions = True
        Me.LABEL.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LABEL.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LABEL.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LABEL.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LABEL.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LABEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LABEL.Location = New System.Drawing.Point(0, 0)
        Me.LABEL.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.LABEL.Name = "LABEL"
        Me.LABEL.Padding = New System.Windows.Forms.Padding(1)
        Me.LABEL.Size = New System.Drawing.Size(155, 147)
        Me.LABEL.TabIndex = 11
        '
        'masaBtn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.MediumPurple
        Me.Controls.Add(Me.LABEL)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "masaBtn"
        Me.Size = New System.Drawing.Size(155, 147)
        Me.ResumeLayout(False)

    End Sub
End Class
