Public Class CapsLockAcKapat

    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As UInt32, ByVal dwExtraInfo As UIntPtr)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sends a Caps Lock key-down and then a key-up through keybd_event, which toggles Caps Lock on
    ''' each call without reading its current state. Failures are only logged.
    ''' </summary>
    Public Shared Sub TusaBas()
        Try
            Const VK_CAPITAL = &H14

            Const KEYEVENTF_EXTENDEDKEY = &H1

            Const KEYEVENTF_KEYUP = &H2


            keybd_event(VK_CAPITAL, &H45, KEYEVENTF_EXTENDEDKEY Or 0, CType(0UL, UIntPtr))

            keybd_event(VK_CAPITAL, &H45, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, CType(0UL, UIntPtr))

        Catch ex As Exception
            Sabitler.GetLog(GetType(CapsLockAcKapat).ToString()).WriteError("CapLockKapaAc Sorun")
        End Try
    End Sub

End Class
