''' <summary>
''' Table layout panel that turns on optimized double buffering and text caching once the control is
''' created, and ORs NativeMethods.WS_EX_COMPOSITED into the extended window style it is created
''' with.
''' </summary>
Public Class MyTableLayoutPanel
    Inherits TableLayoutPanel

    Public Sub New()
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.SetStyle(ControlStyles.CacheText Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim l As CreateParams = MyBase.CreateParams

            l.ExStyle = l.ExStyle Or NativeMethods.WS_EX_COMPOSITED
            Return l
        End Get
    End Property
End Class
