''' <summary>
''' Holds a constant base address and ApplicationId, plus a writable FlutterBaseAddress that starts
''' unset.
''' </summary>
Friend Module RouteAddresses
    Public Const BaseAddress As String = "https://testpavopay.pelnovan.com.tr"
    Public Const ApplicationId As Integer = 17
    Public FlutterBaseAddress As String
End Module
