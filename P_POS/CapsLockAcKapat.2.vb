' Toggles Caps Lock by synthesizing a press and then a release of the Caps Lock virtual key
' through the Win32 keybd_event call; each TusaBas call flips the state once.
Imports System.Runtime.InteropServices

Public Class CapsLockAcKapat
    Private Const VK_CAPITAL = &H14
    Private Const KEYEVENTF_EXTENDEDKEY = &H1
    Private Const KEYEVENTF_KEYUP = &H2

    <DllImport("user32.dll", EntryPoint:="keybd_event")>
    Private Shared Sub keybd_event(bVk As Byte, bScan As Byte, dwFlags As UInt32, dwExtraInfo As UIntPtr)
    End Sub

    Public Sub TusaBas()
        Try
            keybd_event(VK_CAPITAL, &H45, KEYEVENTF_EXTENDEDKEY, CType(0UL, UIntPtr))
            keybd_event(VK_CAPITAL, &H45, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, CType(0UL, UIntPtr))
        Catch ex As Exception
            ' Failures are logged and not rethrown.
            Sabitler.GetLog(GetType(CapsLockAcKapat).ToString).WriteError("CapLockKapaAc Sorun")
        End Try
    End Sub
End Class
