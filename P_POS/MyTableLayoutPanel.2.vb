''' <summary>
''' Two panels with the same flicker reduction: they add the composited extended window style, turn
''' on double buffering, and provide a BeginUpdate/EndUpdate pair that stops and restarts redrawing
''' through WM_SETREDRAW, using the SendMessage import in NativeMethods. Callers bracket bulk layout
''' changes between BeginUpdate and EndUpdate.
''' </summary>
Public Class MyFlowLayoutPanel
    Inherits FlowLayoutPanel
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ' The styles are applied after the base creation logic has run for the control.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.CacheText, True)
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED makes Windows paint this window and its descendants bottom to top
            ' with double buffering, which cuts flicker among child controls.
            cp.ExStyle = cp.ExStyle Or WS_EX_COMPOSITED
            Return cp
        End Get
    End Property
    Public Sub BeginUpdate()
        ' Reading Handle creates the window if it does not exist yet, and a zero wParam tells
        ' Windows to stop redrawing it.
        SendMessage(Me.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub
    Public Sub EndUpdate()
        SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        ' A non-zero wParam turns redrawing back on. Invalidating the parent and its children then
        ' repaints what changed while drawing was frozen, so Parent must be set when this runs.
        Me.Parent.Invalidate(True)
    End Sub
End Class

''' <summary>
''' Repeats MyFlowLayoutPanel's styling and BeginUpdate/EndUpdate pair for a table layout.
''' </summary>
Public Class MyTableLayoutPanel
    Inherits TableLayoutPanel
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.CacheText, True)
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or WS_EX_COMPOSITED
            Return cp
        End Get
    End Property
    Public Sub BeginUpdate()
        SendMessage(Me.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub
    Public Sub EndUpdate()
        SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        Me.Parent.Invalidate(True)
    End Sub
End Class

Module NativeMethods

    ''' <summary>
    ''' IntPtr parameters match the native pointer-sized WPARAM, LPARAM and return value on both
    ''' 32-bit and 64-bit processes.
    ''' </summary>
    <Runtime.InteropServices.DllImportAttribute("user32.dll", EntryPoint:="SendMessage", CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' WM_SETREDRAW is the Win32 message whose wParam switches a window's redrawing off (zero) or
    ''' on (non-zero).
    ''' </summary>
    Public WM_SETREDRAW As Integer = &HB
    Public WS_EX_COMPOSITED As Integer = &H2000000

End Module
