' Declares entry points of a native library twice, once against the cdecl build pos_ad_dll.dll and
' once against the stdcall build pos_ad_dll_stdcall.dll. DigiWin exposes only two of them,
' read_standard into a caller's byte buffer and send_zero, and both go through the stdcall build.
' TartimBilgisi is a plain holder pairing a decimal Miktar with an integer Kap.
Imports System.Runtime.InteropServices

Public Class DigiWin
    <DllImport("pos_ad_dll.dll", EntryPoint:="read_standard", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function read_standard(ByVal sbweight As Byte()) As Integer
    End Function
    Private Declare Function read_standard_stdcall Lib "pos_ad_dll_stdcall.dll" Alias "read_standard" (ByVal sbweight As Byte()) As Integer
    Private Declare Function PrintText Lib "pos_ad_dll.dll" (ByVal arg0 As String, ByVal arg1 As Integer) As Integer
    Private Declare Function PrintText_stdcall Lib "pos_ad_dll_stdcall.dll" Alias "PrintText" (ByVal arg0 As String, ByVal arg1 As Integer) As Integer
    Private Declare Function PrintBitmap_stdcall Lib "pos_ad_dll_stdcall.dll" Alias "PrintBitmap" (ByVal arg0 As String) As Integer
    Private Declare Function send_zero Lib "pos_ad_dll.dll" () As Integer
    Private Declare Function send_zero_stdcall Lib "pos_ad_dll_stdcall.dll" Alias "send_zero" () As Integer
    Private Declare Function send_tare Lib "pos_ad_dll.dll" (ByVal arg0 As String) As Integer
    Private Declare Function send_tare_stdcall Lib "pos_ad_dll_stdcall.dll" Alias "send_tare" (ByVal arg0 As String) As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function TerazidenOku(ByRef temp() As Byte) As Integer
        ' The native routine fills the caller's buffer in place, and its integer result is passed
        ' back unchanged.
        Return read_standard_stdcall(temp)
    End Function
    Public Sub TeraziyiSifirla()
        send_zero_stdcall()
    End Sub
End Class

Public Class TartimBilgisi
    Public Miktar As Decimal
    Public Kap As Integer
End Class
