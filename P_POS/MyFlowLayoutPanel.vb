''' <summary>
''' A flow layout panel that turns on double buffering and text caching once it is created. It adds
''' WS_EX_COMPOSITED so that the window and its children paint together, which reduces flicker.
''' </summary>
Public Class MyFlowLayoutPanel
    Inherits System.Windows.Forms.FlowLayoutPanel
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.SetStyle(ControlStyles.CacheText Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim ugg As CreateParams = MyBase.CreateParams
            ugg.ExStyle = ugg.ExStyle Or NativeMethods.WS_EX_COMPOSITED
            Return ugg
        End Get
    End Property
End Class
