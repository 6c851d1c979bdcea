''' <summary>
''' Draws the label's text a second time in white, centered both ways with word wrapping, over the
''' base painting, only while the label is disabled.
''' </summary>
Public Class MyResimliButonYazi
    Inherits Label

    Private flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak

    Public Sub New()
    End Sub

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        If Me.Enabled = False Then
            TextRenderer.DrawText(pevent.Graphics, Me.Text, Me.Font, Me.ClientRectangle, Color.White, flags)
        End If
    End Sub
End Class
