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
End Module
