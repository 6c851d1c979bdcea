<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Satir
    Inherits System.Windows.Forms.UserControl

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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "Satir"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.Size = New System.Drawing.Size(340, 149)
        Me.ResumeLayout(False)
    End Sub

End Class
