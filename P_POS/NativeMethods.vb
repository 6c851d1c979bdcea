Imports System.Runtime.InteropServices

Public Module NativeMethods
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
    Public Function SendMessage(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Win32 constants: WM_SETREDRAW is 0x000B and WS_EX_COMPOSITED is 0x02000000.
    ''' </summary>
    Public WM_SETREDRAW As Integer = 11
    Public WS_EX_COMPOSITED As Integer = 33554432

    ''' <summary>
    ''' Drops the taps and key presses that piled up while a slow register call held the screen,
    ''' so they do not run once it returns. Other queued messages (paint, timers) are handled.
    ''' </summary>
    Public Sub BirikmisDokunuslariAt()
        Dim yutucu As New GirdiYutucu
        System.Windows.Forms.Application.AddMessageFilter(yutucu)
        Try
            System.Windows.Forms.Application.DoEvents()
        Finally
            System.Windows.Forms.Application.RemoveMessageFilter(yutucu)
        End Try
    End Sub

    Private Class GirdiYutucu
        Implements System.Windows.Forms.IMessageFilter
        ' WM_KEYFIRST..WM_KEYLAST and WM_MOUSEFIRST..WM_MOUSELAST
        Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
            Return (m.Msg >= &H100 AndAlso m.Msg <= &H109) OrElse (m.Msg >= &H200 AndAlso m.Msg <= &H20E)
        End Function
    End Class
End Module
