<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelTextBox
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
        Me.panel = New System.Windows.Forms.TableLayoutPanel()
        Me.TextEditX = New DevExpress.XtraEditors.TextEdit()
        Me.Cacpion = New System.Windows.Forms.Label()
        Me.panel.SuspendLayout()
        CType(Me.TextEditX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panel
        '
        Me.panel.ColumnCount = 1
        Me.panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panel.Controls.Add(Me.TextEditX, 0, 1)
        Me.panel.Controls.Add(Me.Cacpion, 0, 0)
        Me.panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel.Location = New System.Drawing.Point(0, 0)
        Me.panel.Name = "panel"
        Me.panel.RowCount = 2
        Me.panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panel.Size = New System.Drawing.Size(150, 40)
        Me.panel.TabIndex = 0
        '
        'TextEditX
        '
        Me.TextEditX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextEditX.EditValue = ""
        Me.TextEditX.Location = New System.Drawing.Point(0, 15)
        Me.TextEditX.Margin = New System.Windows.Forms.Padding(0)
        Me.TextEditX.Name = "TextEditX"
        Me.TextEditX.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TextEditX.Properties.Appearance.Options.UseFont = True
        Me.TextEditX.Properties.Mask.EditMask = "n"
        Me.TextEditX.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEditX.Properties.NullValuePromptShowForEmptyValue = True
        Me.TextEditX.Properties.ShowNullValuePromptWhenFocused = True
        Me.TextEditX.Size = New System.Drawing.Size(150, 24)
        Me.TextEditX.TabIndex = 13
        Me.TextEditX.TabStop = False
        '
        'Cacpion
        '
        Me.Cacpion.AutoSize = True
        Me.Cacpion.Location = New System.Drawing.Point(0, 0)
        Me.Cacpion.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Cacpion.Name = "Cacpion"
        Me.Cacpion.Size = New System.Drawing.Size(43, 13)
        Me.Cacpion.TabIndex = 14
        Me.Cacpion.Text = "Caption"
        '
        'LabelTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel)
        Me.Name = "LabelTextBox"
        Me.Size = New System.Drawing.Size(150, 40)
        Me.panel.ResumeLayout(False)
        Me.panel.PerformLayout()
        CType(Me.TextEditX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel As TableLayoutPanel
    Friend WithEvents TextEditX As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Cacpion As Label
End Class
